''' <summary>
''' Business logic over the DICHINT table, built on CLE__BASN, in which Init must run first: it sets
''' up the CLDDIGEDI data object (oCldGedi) and a CLE__SEND mailer loaded at run time. Apri loads
''' the rows into dsShared and hooks ColumnChanging and ColumnChanged, which send each edit through
''' BeforeColUpdate and AfterColUpdate and, by reflection, on to a per-column handler named after
''' the column. Salva validates the rows and copies changed dates, amounts and numbers onto the
''' matching an_ records through AggiornaAnagra. It resets those records for deleted rows, then
''' writes the table. GeneraPdf fills template PDFs by overwriting placeholder bytes with row values
''' and the public strDati/nDati fields, merges them with PdfSharp, and InviaEmail mails the merged
''' file.
''' </summary>
<CLSCompliant(False)> Public Class CLEDIGEDI
    Inherits CLE__BASN

#Region "Variables"
    ''' <summary>
    ''' Private backing fields of the read-only Moduli properties below. Nothing in this class
    ''' writes them after construction, so each property returns its initializer: zero for all but
    ''' ModuliSup_P, which starts at &amp;H200000.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = &H200000
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ''' <summary>
    ''' Mail helper created in Init by loading BE__SEND from BEDIGEDI at run time. It stays Nothing
    ''' if that load fails, and InviaEmail calls it once for each non-blank recipient.
    ''' </summary>
    Public oCleSend As CLE__SEND
    ''' <summary>
    ''' Typed view of the base class's ocldBase, set in Init right after MyBase.Init. Every database
    ''' read and write in this class goes through it.
    ''' </summary>
    Public oCldGedi As CLDDIGEDI
    ''' <summary>
    ''' Dirty flag behind RecordIsChanged. AfterColUpdate sets it for each real edit, while Apri,
    ''' Ripristina and a successful Salva or SalvaDatiTelematico clear it.
    ''' </summary>
    Public bHasChanges As Boolean
    ''' <summary>
    ''' DataSet handed to Apri and kept by reference. Salva, SalvaDatiTelematico, Ripristina and
    ''' TestPreSalva all work on its DICHINT table, so Apri must succeed before any of them is
    ''' called.
    ''' </summary>
    Public dsShared As DataSet
    ''' <summary>
    ''' Passed unchanged to oCldGedi.RiempiTTDichint by RiempiTTDichint.
    ''' </summary>
    Public lInstidTTDichint As Integer = 0
    ''' <summary>
    ''' Loaded by LeggiRegistro from oCldGedi.CollegaMGDI and False until then. It is forwarded to
    ''' IsDichintCancellabile in TestPreCancella and to GetDataModi, and decides whether ApriModi
    ''' labels the TESTMAG rows.
    ''' </summary>
    Public bCollega_MG_DI As Boolean = False
    ''' <summary>
    ''' Only the values "S" and "M" matter: they tick the A41- or A42- placeholder in
    ''' GeneraPdf_SostituisciTestoTESTA, while the default "N" leaves both blank.
    ''' </summary>
    Public strTipoPlafond As String = "N"
    Public strCodese As String = "0"
    ''' <summary>
    ''' Work buffer of ConvCaratteriSpeciali. It is reset at the start of each call, so afterwards
    ''' it holds that call's result until the next call overwrites it.
    ''' </summary>
    Public strOut As String = ""
    ''' <summary>
    ''' Path of the merged PDF from the last GeneraPdf run. It is cleared when GeneraPdf starts and
    ''' set once the merged file is saved. InviaEmail adds it to the attachments when it is not
    ''' blank.
    ''' </summary>
    Public strNamePathFilePDF As String = ""
    ''' <summary>
    ''' Folder where GeneraPdf, GeneraPdf_ElaboraFile and SpezzaPdf write their temporary and final
    ''' PDF files. Callers always add the backslash before the file name themselves.
    ''' </summary>
    Public strPathDic As String = ""
    Public strDatiPath As String = ""
    ''' <summary>
    ''' Selection used by Apri. bSediCliente also picks "C" over "F" as the type in defaults,
    ''' validations, GeneraDichint and AggiornaDatiRevoca. nSediAnno is the year for Apri,
    ''' SetDefaultValue, GetPlafond, GeneraDichint and AggiornaDatiRevoca.
    ''' </summary>
    Public bSediCliente As Boolean
    Public bSediFornitore As Boolean
    Public nSediAnno As Integer
    Public strSediIntegr As String
    Public nSediIdinvio As Integer
    Public strSediStatoinvio As String
    Public strGeneOrdine As String
    ''' <summary>
    ''' Keys read by ApriModi. Tipo, anno and numero choose what GetDataModi loads, and a
    ''' strModiTipodich of "3" skips the consumed and residual totals.
    ''' </summary>
    Public strModiTipo As String
    Public nModiAnno As Integer
    Public nModiNumero As Integer
    Public strModiTipodich As String
    Public strAsriProtocollo As String
    ''' <summary>
    ''' Source PDF that SpezzaPdf scans for the page holding a row's receipt.
    ''' </summary>
    Public strAsriFileric As String
    Public bAsriRinumera As Boolean
    Public bAsriSpezza As Boolean
    Public bDatiStampaModello As Boolean = False
    ''' <summary>
    ''' Decides whether the A18- placeholder gets a value at all.
    ''' </summary>
    Public bDatiSelTab As Boolean = False
    Public bDatiInviaEmail As Boolean = False

    ''' <summary>
    ''' Values poured into the template placeholders by GeneraPdf_SostituisciTestoTESTA, each string
    ''' copied as is into its field; for example A05- takes strDatiB2 and A15- takes strDatiB20.
    ''' Some act as switches: nDatiB34 = -1 moves A07- to strDatiB38 and blanks A09-, and a zero
    ''' nDatiA4 blanks A49- to A51-.
    ''' </summary>
    Public nDatiA4 As Integer = 0
    Public strDatiB2 As String = ""
    Public strDatiB20 As String = ""
    Public strDatiB27 As String = ""
    Public strDatiB29 As String = ""
    Public strDatiB31 As String = ""
    Public strDatiB32 As String = ""
    Public strDatiB33 As String = ""
    Public nDatiB34 As Integer = 0
    Public strDatiB35 As String = ""
    Public strDatiB36 As String = ""
    Public strDatiB37 As String = ""
    Public strDatiB38 As String = ""
    Public strDatiB41 As String = ""
    Public strDatiB42 As String = ""
    Public strDatiB45 As String = ""
    Public strDatiB46 As String = ""
    Public nDatiB47 As Integer = 0
    Public nDatiFirmaB47 As Integer = 0
    Public strDatiB48 As String = ""
    Public strDatiB49 As String = ""
    Public strDatiB50 As String = ""
    Public strDatiB52 As String = ""
    Public strDatiB56 As String = ""
    Public nDatiB59 As Integer = 0
    ''' <summary>
    ''' nDatiB49 to nDatiB54 tick A43- to A48- only when they equal 1, and a non-zero nDatiB59 ticks
    ''' A51-. These integers are separate from the strings of similar name such as strDatiB49.
    ''' </summary>
    Public nDatiB49 As Integer = 0
    Public nDatiB50 As Integer = 0
    Public nDatiB51 As Integer = 0
    Public nDatiB52 As Integer = 0
    Public nDatiB53 As Integer = 0
    Public nDatiB54 As Integer = 0
    Public bDatiZipFile As Boolean = False

    ''' <summary>
    ''' Recipients for InviaEmail. Each non-blank address gets its own message, and when both are
    ''' blank InviaEmail returns True without sending anything.
    ''' </summary>
    Public strDatiEmail1 As String = ""
    Public strDatiEmail2 As String = ""
#End Region

#Region "Moduli"
    ''' <summary>
    ''' Read-only access to the private Moduli fields; callers cannot change them through these
    ''' properties.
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
#End Region

#Region "Init"
    ''' <summary>
    ''' Order matters here. The required database version and strNomeDal are set before MyBase.Init,
    ''' and oCldGedi is cast from ocldBase only after it, so the cast expects the base to have
    ''' filled ocldBase with a CLDDIGEDI. Returns False if the mail helper cannot be created,
    ''' raising the loader's message when it gives one, and True otherwise.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        SetDbVersionNeeded(21, 4)
        strNomeDal = "BDDIGEDI"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGedi = CType(ocldBase, CLDDIGEDI)
        oCldGedi.Init(oApp)

        Dim oTmp As Object = Nothing
        Dim strErr As String = ""
        ' NTSIstanziaDll is given oApp.ServerDir and oApp.NetDir and creates the BE__SEND object
        ' from BEDIGEDI into oTmp. If it fails and strErr is blank, no message is raised and only
        ' False is returned.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEDIGEDI", "BE__SEND", oTmp, strErr, False, "", "") Then
            If strErr <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strErr))
            End If
            Return False
        End If
        oCleSend = CType(oTmp, CLE__SEND)
        ' The mailer receives the same script engine, menu object, table and remoting settings as
        ' this object.
        oCleSend.Init(oApp, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Return True
    End Function
#End Region

#Region "Funzioni"
    ''' <summary>
    ''' Refreshes bCollega_MG_DI for the current company. TestPreCancella and ApriModi see the
    ''' linked setting only if this has run first.
    ''' </summary>
    Public Overridable Sub LeggiRegistro()
        Dim tb As New DataTable
        Try
            bCollega_MG_DI = oCldGedi.CollegaMGDI(strDittaCorrente)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
#End Region

#Region "Gestione Dichint"
    ''' <summary>
    ''' Loads the rows chosen by the bSedi fields into ds and makes ds the shared DataSet. When
    ''' GetData fails it returns False without touching dsShared or the handlers.
    ''' </summary>
    Public Overridable Function Apri(ByRef ds As DataSet) As Boolean
        Dim bRit As Boolean = False
        Try
            bRit = oCldGedi.GetData(strDittaCorrente, bSediCliente, bSediFornitore, nSediAnno, ds, strSediStatoinvio, nSediIdinvio, strSediIntegr)
            If Not bRit Then Return False

            ' Column defaults come first from the database, then SetDefaultValue overrides di_tipo
            ' and di_anno, so new rows take the current selection rather than the database
            ' defaults.
            oCldGedi.SetTableDefaultValueFromDB("DICHINT", ds)

            SetDefaultValue(ds)

            dsShared = ds

            ' The handlers are attached to the DICHINT table of the ds passed in, and each Apri
            ' call attaches another pair. Pass a fresh DataSet to each call, or every edit reaches
            ' the handlers once per call.
            AddHandler dsShared.Tables("DICHINT").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("DICHINT").ColumnChanged, AddressOf AfterColUpdate

            ' Accepting here turns the loaded state into the Original version that Salva compares
            ' against, and drops any marks left by the default setup, so a freshly opened table
            ' reports no changes.
            dsShared.Tables("DICHINT").AcceptChanges()
            bHasChanges = False

            Return True

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Column defaults for rows added later: di_tipo is "C" when bSediCliente is set and "F"
    ''' otherwise, and di_anno is nSediAnno.
    ''' </summary>
    Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables("DICHINT").Columns("di_tipo").DefaultValue = IIf(bSediCliente, "C", "F") 'Cliente/Fornitore
            ds.Tables("DICHINT").Columns("di_anno").DefaultValue = nSediAnno      'Anno
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' nRow indexes the rows that match strFilter, not the whole table; with the filter "di_numero
    ''' &gt; 10" and nRow 0, it reverts the first row that passes the filter. RejectChanges returns
    ''' that row to its Original values, and an Added row is removed. Any failure, such as a bad
    ''' filter or an index past the matches, returns False with no message. bHasChanges is cleared
    ''' for the whole table.
    ''' </summary>
    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("DICHINT").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch Err As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves DICHINT in three steps. First it validates the rows, skipped when bDelete is set. Next
    ''' it copies the changed fields of each modified row onto the matching an_ records, then clears
    ''' the an_ records tied to deleted rows. Only after that is the table written. nRec is handed
    ''' to every AggiornaAnagra and ResettaAnagra call, and a failing step returns False before
    ''' ScriviTabellaSemplice, leaving the DataSet changes pending.
    ''' </summary>
    Public Overridable Function Salva(ByVal bDelete As Boolean, ByRef nRec As Integer) As Boolean
        Dim bRit As Boolean = False
        Dim dr() As DataRow = Nothing
        Dim i As Integer = 0
        Dim strLastIds As String = ""
        Dim strwhere As String = ""
        Try
            If Not bDelete Then
                If Not TestPreSalva() Then Return False
            End If

            ' Only rows in the ModifiedCurrent state are examined here. Newly added rows never
            ' trigger the an_ update, because they have no Original version to compare with.
            dr = dsShared.Tables("DICHINT").Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            Dim bAttuale As Boolean
            Dim bAmmontare As Boolean
            Dim bCliente As Boolean
            Dim btr As Boolean

            For i = 0 To dr.Length - 1
                ' Each of the four flags compares the Current and Original versions as strings, so
                ' a change that converts to the same text counts as no change.
                If CLN__STD.NTSCStr(dr(i)("di_datascad")) <> CLN__STD.NTSCStr(dr(i)("di_datascad", DataRowVersion.Original)) Then
                    bAttuale = True
                Else
                    bAttuale = False
                End If
                If CLN__STD.NTSCDec(dr(i)("di_impmaxplaf")) <> CLN__STD.NTSCDec(dr(i)("di_impmaxplaf", DataRowVersion.Original)) Then
                    bAmmontare = True
                Else
                    bAmmontare = False
                End If
                '210120181356 traccio anche la variazione del numero dichiarazione del cliente rif. FG 2017-12008
                If CLN__STD.NTSCStr(dr(i)("di_clinum")) <> CLN__STD.NTSCStr(dr(i)("di_clinum", DataRowVersion.Original)) Then
                    bCliente = True
                Else
                    bCliente = False
                End If

                '220120181057 traccio anche la variazione della data dichiarazione del cliente rif. FG 2017-09020 (fase1)
                If CLN__STD.NTSCStr(dr(i)("di_clidata")) <> CLN__STD.NTSCStr(dr(i)("di_clidata", DataRowVersion.Original)) Then
                    btr = True
                Else
                    btr = False
                End If

                ' The SET clause always stamps an_ultagg with the current time and then adds one
                ' assignment per changed field. For example, a row whose only change is
                ' di_impmaxplaf yields " SET an_ultagg = <now> , an_maxdic = <amount>".
                If bAttuale Or bAmmontare Or bCliente Or btr Then
                    strLastIds = " SET an_ultagg = " & CLN__STD.CDataOraSQL(Now)
                    If bAttuale Then
                        strLastIds += " , an_scaddic = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(dr(i)("di_datascad")))
                    End If
                    If bAmmontare Then
                        strLastIds += " , an_maxdic = " & CLN__STD.CDblSQL(CLN__STD.NTSCStr(dr(i)("di_impmaxplaf")))
                    End If

                    '210120181356 traccio anche la variazione del numero dichiarazione del cliente rif. FG 2017-12008
                    If bCliente Then
                        strLastIds += " , an_numdic = " & CLN__STD.CStrSQL(dr(i)("di_clinum"))
                    End If

                    '220120181057 traccio anche la variazione della data dichiarazione del cliente rif. FG 2017-09020 (fase1)
                    If btr Then
                        strLastIds += " , an_datdic = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(dr(i)("di_clidata")))
                    End If

                    ' The filter finds the an_ record by the same key the declaration is printed
                    ' with: di_numero padded to four digits, a slash, and the last two digits of
                    ' di_anno. For example, di_numero 7 with a di_anno ending in 25 gives 0007/25,
                    ' while a numero of 12345 keeps only 2345. "C" rows match an_numdicp and "F"
                    ' rows match an_numdic.
                    Select Case CLN__STD.NTSCStr(dr(i)("di_tipo"))
                        Case "C"
                            strwhere = " AND an_tipo = 'C' AND an_numdicp = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(dr(i)("di_numero")), 4) + "/" + Right(CLN__STD.NTSCStr(dr(i)("di_anno")), 2))
                        Case "F"
                            strwhere = " AND an_tipo = 'F' AND an_numdic = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(dr(i)("di_numero")), 4) + "/" + Right(CLN__STD.NTSCStr(dr(i)("di_anno")), 2))
                    End Select

                    ' A failed update returns False at once. The updates for rows already
                    ' processed have been issued, and the DICHINT table is not written.
                    If Not (oCldGedi.AggiornaAnagra(strDittaCorrente, strLastIds, strwhere, nRec)) Then Return False
                End If
            Next

            ' Deleted rows expose only their Original version, so every value here is read with
            ' DataRowVersion.Original. For "C" the filter matches an_numdicp alone; for "F" it
            ' matches both an_tipo and an_numdic.
            dr = dsShared.Tables("DICHINT").Select(Nothing, Nothing, DataViewRowState.Deleted)
            Dim strTipo As String
            For i = 0 To dr.Length - 1
                strTipo = CLN__STD.NTSCStr(dr(i)("di_tipo", DataRowVersion.Original))
                Select Case strTipo
                    Case "C"
                        strwhere = " AND an_numdicp = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(dr(i)("di_numero", DataRowVersion.Original)), 4) + "/" + Right(CLN__STD.NTSCStr(dr(i)("di_anno", DataRowVersion.Original)), 2))
                    Case "F"
                        strwhere = " AND an_tipo = 'F' AND an_numdic = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(dr(i)("di_numero", DataRowVersion.Original)), 4) + "/" + Right(CLN__STD.NTSCStr(dr(i)("di_anno", DataRowVersion.Original)), 2))
                End Select
                ' The True argument fills the same slot that AzzeraDati exposes as bAzzeraCodese.
                If Not (oCldGedi.ResettaAnagra(strDittaCorrente, strwhere, nRec, True)) Then Return False
            Next

            ' The whole table, with its added, modified and deleted rows, is written in one call.
            ' bHasChanges is cleared only when that call succeeds.
            bRit = oCldGedi.ScriviTabellaSemplice(strDittaCorrente, "DICHINT", dsShared.Tables("DICHINT"), "", "", "")
            If bRit Then
                bHasChanges = False
            End If
            Return bRit

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes DICHINT as it stands. It skips TestPreSalva and touches no an_ record, so none of the
    ''' field propagation done by Salva happens here.
    ''' </summary>
    Public Overridable Function SalvaDatiTelematico() As Boolean
        Dim bRit As Boolean = False
        Try
            bRit = oCldGedi.ScriviTabellaSemplice(strDittaCorrente, "DICHINT", dsShared.Tables("DICHINT"), "", "", "")
            If bRit Then
                bHasChanges = False
            End If
            Return bRit
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return (bHasChanges)
        End Get
    End Property

    ''' <summary>
    ''' First of the two column-event handlers hooked by Apri. An edit that does not change the
    ''' value is tagged in strPrevCelValue as the upper-case column name plus ";", so AfterColUpdate
    ''' skips it; re-entering the same di_anno, for example, appends "DI_ANNO;". Any other edit must
    ''' pass CheckCellaShort, or the translated message naming the column (MyCol) is thrown. After
    ''' that, the public method named BeforeColUpdate_ plus the lower-case column name is invoked
    ''' with the same arguments, if the runtime type has one.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim MyCol As String = ""

        Try
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CLN__STD.CheckCellaShort(e, MyCol) Then
                Throw New NTSException(oApp.Tr(Me, 128067822802778673, MyCol))
            End If

            'Se la procedura c'è la richiamo
            Dim strProcName As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod(String) looks only for public members with exactly this name, so a
            ' per-column handler must be Public and spelled in lower case. Derived classes can add
            ' or override handlers, because the lookup uses Me.GetType().
            Dim miaMth As System.Reflection.MethodInfo = Me.GetType().GetMethod(strProcName)
            If Not miaMth Is Nothing Then miaMth.Invoke(Me, New Object() {sender, e})

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Marking the row revoked stamps both di_datarevoca and di_datascad with today's short date
    ''' string. Any other value clears only di_datarevoca and leaves di_datascad alone. These
    ''' assignments raise the column events for those columns too, so they also pass through
    ''' BeforeColUpdate and AfterColUpdate.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_di_revocata(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
                e.Row("di_datarevoca") = Now.ToShortDateString
                e.Row("di_datascad") = Now.ToShortDateString
            Else
                e.Row("di_datarevoca") = System.DBNull.Value
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Setting di_integr to "S" raises an informational message and resets di_statustel to "N".
    ''' Changing it to any other value does nothing here.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_di_integr(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCStr(e.ProposedValue) = "S" Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129654182514660737, "ATTENZIONE" & vbCrLf & "Lo STATUS DI INVIO TELEMATICO verrà riportato a 'non generato'.")))
                e.Row("di_statustel") = "N"
            Else
                'Non fare nulla
            End If
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A di_prottel value must pass IsNumeric and be exactly 23 characters long. On either failure,
    ''' ProposedValue is replaced with the row's current value, so the column keeps its old content,
    ''' and a message is raised. For example, a 22-digit value passes the first check but is refused
    ''' by the length check.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_di_prottel(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If Not IsNumeric(CLN__STD.NTSCStr(e.ProposedValue)) Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129966026549947251, "Il progressivo invio telematico deve essere numerico e quindi costituito da sole cifre.")))
                Exit Sub
            End If

            If Len(CLN__STD.NTSCStr(e.ProposedValue)) <> 23 Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129966026549947250, "Il progressivo invio telematico deve essere di 23 cifre.")))
                Exit Sub
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only input is stored as "". Any other value must name a file that exists
    ''' where this code runs; otherwise an error box appears and the old value is kept.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_di_filedic(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCStr(e.ProposedValue).Trim = "" Then
                e.ProposedValue = ""
                Exit Sub
            End If
            If Not System.IO.File.Exists(CLN__STD.NTSCStr(e.ProposedValue)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130131045378332681, "File non trovato."))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as di_filedic, applied to di_rictel.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_di_rictel(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If CLN__STD.NTSCStr(e.ProposedValue).Trim = "" Then
                e.ProposedValue = ""
                Exit Sub
            End If
            If Not System.IO.File.Exists(CLN__STD.NTSCStr(e.ProposedValue)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130131045378332683, "File non trovato."))
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
            End If

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs after each column change. If BeforeColUpdate tagged this column as unchanged, the first
    ''' matching "COLUMN;" tag is removed and nothing else happens, so bHasChanges and the GRIAGG
    ''' event follow real edits only. Otherwise it marks the record dirty, raises GRIAGG and commits
    ''' the row edit. It then calls the public method named AfterColUpdate_ plus the lower-case
    ''' column name, when one exists.
    ''' </summary>
    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1) 'Rimuovo il nome della colonna da cui ero rientrato precedentemente
                Exit Sub
            End If

            bHasChanges = True
            ' The GRIAGG payload joins the table and column names with "§", for example
            ' "DICHINT§di_prottel".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            'Se la procedura c'è la richiamo
            Dim strProcName As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim miaMth As System.Reflection.MethodInfo = Me.GetType().GetMethod(strProcName)
            If Not miaMth Is Nothing Then miaMth.Invoke(Me, New Object() {sender, e})

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks every Added or modified DICHINT row against four rules, in this order, and stops at
    ''' the first failure by raising its message and returning False. The rules are: di_tipodich 1
    ''' or 2 needs a non-zero di_impmaxplaf; a "C" row needs di_clinum; a "C" row needs di_clidata;
    ''' and di_revocata "S" needs di_datarevoca. For example, a "C" row of di_tipodich 3 with no
    ''' amount passes the first rule but fails the second if di_clinum is empty.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim dr() As DataRow
        Dim i As Integer = 0
        Try
            dr = dsShared.Tables("DICHINT").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            Dim appoggio As Boolean
            For i = 0 To dr.Length - 1
                'Importo massimo obbligatorio per le dichiarazioni di tipo 1 e 2
                appoggio = (dr(i)("di_tipodich").ToString = "1" Or dr(i)("di_tipodich").ToString = "2") And CLN__STD.NTSCDec(dr(i)("di_impmaxplaf")) = 0
                If appoggio Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845950845861189, "Importo massimo obbligatorio.")))
                    Return False
                End If
                ' VB's And evaluates both sides, so the di_clinum, di_clidata and di_datarevoca
                ' columns must exist in the table even when every row is "F".
                appoggio = dr(i)("di_tipo").ToString = "C" And dr(i)("di_clinum").ToString.Trim = ""
                If appoggio Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845950845861199, "Numero dichiarazione del cliente obbligatorio.")))
                    Return False
                End If
                appoggio = dr(i)("di_tipo").ToString = "C" And dr(i)("di_clidata").ToString.Trim = ""
                If appoggio Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845950845861109, "Data dichiarazione del cliente obbligatoria.")))
                    Return False
                End If
                appoggio = (dr(i)("di_revocata").ToString = "S") And dr(i)("di_datarevoca").ToString.Trim = ""
                If appoggio Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129845950845861119, "Data revoca obbligatoria.")))
                    Return False
                End If
            Next
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    Public Overridable Function TestPreCancella(ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer) As Boolean
        Try
            ' Delegates the check to oCldGedi with the current bCollega_MG_DI, which reflects the
            ' linked setting only if LeggiRegistro ran first.
            If Not oCldGedi.IsDichintCancellabile(strDittaCorrente, strTipo, nAnno, nNumero, bCollega_MG_DI) Then Return False
            ' False se esistono operazioni effettuate che ne legittimano il cambio codice

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function
#End Region

#Region "Azzeramento Dichiarazione nei Clienti/Fornitori"
    ''' <summary>
    ''' Short form that never clears an_codese: it passes False as bAzzeraCodese.
    ''' </summary>
    Public Overridable Function AzzeraDati(ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef nRec As Integer) As Boolean
        Try
            Return AzzeraDati(strTipo, nAnno, nNumero, nRec, False)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears the an_ fields that point at one declaration. CheckInvokeCustomFunction first gets a
    ''' chance to replace this method; if it handles the call, the possibly changed nRec is copied
    ''' back from slot 3 of the parameter list and its result is returned. Otherwise the filter uses
    ''' the same padded key as Salva, checked against an_numdicp for "C" and an_numdic for "F";
    ''' nNumero 42 with an nAnno ending in 25 gives 0042/25.
    ''' </summary>
    Public Overridable Function AzzeraDati(ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByRef nRec As Integer, ByVal bAzzeraCodese As Boolean) As Boolean
        Dim strwhere As String = ""
        Try
            Dim objRet As Object = Nothing
            Dim arrNomiParam As ArrayList = New ArrayList(New Object() {strTipo, nAnno, nNumero, _
                                                                        nRec, bAzzeraCodese})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, arrNomiParam, objRet) Then
                nRec = CLN__STD.NTSCInt(arrNomiParam(3))
                Return objRet
            End If

            Select Case strTipo
                Case "C"
                    strwhere = " AND an_tipo = 'C' AND an_numdicp = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(nNumero), 4) + "/" + Right(CLN__STD.NTSCStr(nAnno), 2))
                Case "F"
                    strwhere = " AND an_tipo = 'F' AND an_numdic = " & CLN__STD.CStrSQL(Right("0000" & CLN__STD.NTSCStr(nNumero), 4) + "/" + Right(CLN__STD.NTSCStr(nAnno), 2))
            End Select
            Return oCldGedi.ResettaAnagra(strDittaCorrente, strwhere, nRec, bAzzeraCodese)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Overload chain. This form passes nConto 0, and the next form adds bAggImporto False and
    ''' dImporto 0, so only the last overload builds the update.
    ''' </summary>
    Public Overridable Function AggiornaDati(ByVal strTipo As String, ByVal nAnno As Integer, _
                                      ByVal nNumero As Integer, ByRef nRec As Integer, _
                                      ByVal strNumCliente As String, ByVal strDatCliente As String, _
                                      ByVal dtDatascad As Date, ByVal dtDataemis As Date, _
                                      ByVal bAggiornaCodese As Boolean, _
                                      ByVal nCodese As Integer) As Boolean
        Try
            Return AggiornaDati(strTipo, nAnno, _
                                      nNumero, nRec, _
                                      strNumCliente, strDatCliente, _
                                      dtDatascad, dtDataemis, _
                                      bAggiornaCodese, _
                                      nCodese, 0)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDati(ByVal strTipo As String, ByVal nAnno As Integer, _
                                      ByVal nNumero As Integer, ByRef nRec As Integer, _
                                      ByVal strNumCliente As String, ByVal strDatCliente As String, _
                                      ByVal dtDatascad As Date, ByVal dtDataemis As Date, _
                                      ByVal bAggiornaCodese As Boolean, _
                                      ByVal nCodese As Integer, ByVal nConto As Integer) As Boolean
        Try
            Dim objRet As Object = Nothing
            Dim arrNomiParam As ArrayList = New ArrayList(New Object() {strTipo, nAnno, nNumero, _
                                                                        nRec, strNumCliente, strDatCliente, _
                                                                        dtDatascad, dtDataemis, bAggiornaCodese, _
                                                                        nCodese, nConto})

            ' Custom override hook, as in AzzeraDati; slot 3 of arrNomiParam carries nRec back to
            ' the caller.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, arrNomiParam, objRet) Then
                nRec = CLN__STD.NTSCInt(arrNomiParam(3))
                Return objRet
            End If

            Return AggiornaDati(strTipo, nAnno, _
                                      nNumero, nRec, _
                                      strNumCliente, strDatCliente, _
                                      dtDatascad, dtDataemis, _
                                      bAggiornaCodese, _
                                      nCodese, nConto, _
                                      False, 0)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds one assignment list for the an_ record identified by an_tipo and an_conto. For "C",
    ''' the customer's own number and date go to an_numdic/an_datdic, and the generated key and
    ''' dtDataemis go to an_numdicp/an_datdicp. For "F", the generated key and dtDataemis go to
    ''' an_numdic/an_datdic. Both types set an_scaddic and an_ultagg.
    ''' </summary>
    Public Overridable Function AggiornaDati(ByVal strTipo As String, ByVal nAnno As Integer, _
                                      ByVal nNumero As Integer, ByRef nRec As Integer, _
                                      ByVal strNumCliente As String, ByVal strDatCliente As String, _
                                      ByVal dtDatascad As Date, ByVal dtDataemis As Date, _
                                      ByVal bAggiornaCodese As Boolean, _
                                      ByVal nCodese As Integer, ByVal nConto As Integer, _
                                      ByVal bAggImporto As Boolean, ByVal dImporto As Decimal) As Boolean
        Dim strNumdicp As String = "", strWheresel As String = "", strLastids As String = ""
        Try
            Dim objRet As Object = Nothing
            Dim arrNomiParam As ArrayList = New ArrayList(New Object() {strTipo, nAnno, nNumero, _
                                                                        nRec, strNumCliente, strDatCliente, _
                                                                        dtDatascad, dtDataemis, bAggiornaCodese, _
                                                                        nCodese, nConto, bAggImporto, dImporto})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, arrNomiParam, objRet) Then
                nRec = CLN__STD.NTSCInt(arrNomiParam(3))
                Return objRet
            End If

            ' Generated key: nNumero padded to four digits, then "/" and the last two digits of
            ' nAnno. nNumero 3 with a year ending in 25 gives 0003/25.
            strNumdicp = Right("0000" & CLN__STD.NTSCStr(nNumero), 4) & "/" & Right(CLN__STD.NTSCStr(nAnno), 2)
            Select Case strTipo
                Case "C"
                    strLastids = " SET an_ultagg = " & CLN__STD.CDataOraSQL(Now) & " , an_numdic = " & CLN__STD.CStrSQL(strNumCliente) & _
                               ", an_datdic = " & CLN__STD.CDataSQL(strDatCliente) & _
                               ", an_scaddic = " & CLN__STD.CDataSQL(dtDatascad) & _
                               ", an_numdicp = " & CLN__STD.CStrSQL(strNumdicp) & _
                               ", an_datdicp = " & CLN__STD.CDataSQL(dtDataemis)
                Case "F"
                    strLastids = " SET an_ultagg = " & CLN__STD.CDataOraSQL(Now) & " , an_numdic = " & CLN__STD.CStrSQL(strNumdicp) & _
                               ", an_datdic = " & CLN__STD.CDataSQL(dtDataemis) & _
                               ", an_scaddic = " & CLN__STD.CDataSQL(dtDatascad)
            End Select

            ' Optional parts are appended after the type-specific part. With bAggImporto and
            ' bAggiornaCodese both True, dImporto 1500 and nCodese 12, the clause ends with
            ' an_maxdic set to 1500 as formatted by CDblSQL, followed by an_codese = 12.
            If bAggImporto Then
                strLastids += ", an_maxdic = " & CLN__STD.CDblSQL(dImporto)
            End If

            If bAggiornaCodese Then
                strLastids += ", an_codese = " & nCodese
            End If

            ' The record is chosen by account number and type only, unlike Salva and AzzeraDati,
            ' which match on the declaration key.
            Select Case strTipo
                Case "C"
                    strWheresel = " AND an_tipo = 'C' AND an_conto = " & nConto
                Case "F"
                    strWheresel = " AND an_tipo = 'F' AND an_conto = " & nConto
            End Select
            Return oCldGedi.AggiornaAnagra(strDittaCorrente, strLastids, strWheresel, nRec)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills nIdtel from the data layer for the current company; the Boolean result only reports
    ''' whether that succeeded.
    ''' </summary>
    Public Overridable Function GetIdtel(ByRef nIdtel As Integer) As Boolean
        Try
            Return oCldGedi.GetIdtel(strDittaCorrente, nIdtel)

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills dttTmp from oCldGedi.GetPlafond for the current company and nSediAnno.
    ''' </summary>
    Public Overridable Sub GetPlafond(ByRef dttTmp As DataTable)
        Try
            oCldGedi.GetPlafond(strDittaCorrente, nSediAnno, dttTmp)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends the same subject, text and attachments to each non-blank address separately.
    ''' strAllegato is a "|"-separated list; when a merged PDF exists its path is appended, so
    ''' "a.pdf" plus merged path P becomes "a.pdf|P", which gives two attachments. A failed send
    ''' raises strSendErrors as a message and does not stop the second send, and the function still
    ''' returns True. Both sends share the ByRef strSendErrors, so the second can overwrite what the
    ''' first wrote.
    ''' </summary>
    Public Overridable Function InviaEmail(ByVal strOggetto As String, ByVal strTesto As String, ByVal strAllegato As String, ByRef strSendErrors As String) As Boolean
        Try
            If strDatiEmail1.Trim = "" And strDatiEmail2.Trim = "" Then
                Return True
            End If
            '1996 17022011 agg. file pdf a cui è stata convertita la dichiarazione d'intento a email
            If strNamePathFilePDF.Trim <> "" Then
                strAllegato = strAllegato & IIf(strAllegato.Trim <> "", "|", "").ToString & strNamePathFilePDF
            End If

            If strDatiEmail1.Trim <> "" Then
                If oCleSend.InviaMail(strDittaCorrente, strDatiEmail1, "", "", strOggetto, strAllegato.Split("|"c), False, strTesto, strSendErrors) = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501467157052, strSendErrors)))
                End If
            End If
            If strDatiEmail2.Trim <> "" Then
                If oCleSend.InviaMail(strDittaCorrente, strDatiEmail2, "", "", strOggetto, strAllegato.Split("|"c), False, strTesto, strSendErrors) = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501679125907, strSendErrors)))
                End If
            End If
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replaces upper- and lower-case vowels with a grave or acute accent by their plain letter,
    ''' and "°" by a space. Every other character is copied as is, so "Città°" becomes "Citta " and
    ''' the length never changes. The result is built in the public strOut field and also returned.
    ''' </summary>
    Public Overridable Function ConvCaratteriSpeciali(ByVal strIn As String) As String
        Dim i As Integer

        strOut = ""

        For i = 1 To Len(strIn)
            Select Case Mid(strIn, i, 1)
                Case "À", "Á" : strOut = strOut & "A"
                Case "È", "É" : strOut = strOut & "E"
                Case "Ì", "Í" : strOut = strOut & "I"
                Case "Ò", "Ó" : strOut = strOut & "O"
                Case "Ù", "Ú" : strOut = strOut & "U"
                Case "à", "á" : strOut = strOut & "a"
                Case "è", "é" : strOut = strOut & "e"
                Case "ì", "í" : strOut = strOut & "i"
                Case "ò", "ó" : strOut = strOut & "o"
                Case "ù", "ú" : strOut = strOut & "u"
                Case "°" : strOut = strOut & " "
                Case Else : strOut = strOut & Mid(strIn, i, 1)
            End Select

        Next

        Return strOut
    End Function

    ''' <summary>
    ''' Produces two kinds of output from the selected rows: one merged file holding every
    ''' declaration, built from bsdigedi_a.pdf, and one file per row, built from bsdigedi.pdf. If
    ''' dttFiles has no rows, it does nothing and returns True. Existing output files are deleted
    ''' first, and if a deletion fails the run stops with False. The merged file's path is stored in
    ''' strNamePathFilePDF and added as a new NomeFile row of dttFiles; the per-row files are not
    ''' added there.
    ''' </summary>
    Public Overridable Function GeneraPdf(ByRef dttFiles As DataTable, ByVal nIdTel As Integer, ByVal dtrSelectedRow() As DataRow) As Boolean
        Dim i As Integer = 0, j As Integer = 0, k As Integer = 0, strFilePdfDich As String = ""
        Dim arFiles As New ArrayList
        Dim PdfDoc As PdfSharp.Pdf.PdfDocument
        Dim drSelectedRow As DataRow

        Dim PdfDoc3 As PdfSharp.Pdf.PdfDocument
        Dim drSelectedRow3 As DataRow

        Dim arFiles3 As New ArrayList

        Try
            strNamePathFilePDF = ""

            If dttFiles.Rows.Count = 0 Then
                Return True
            End If

            'Elimino prima il file d'intento cumulativo eventualmente già creato nella directory pdf_dichint
            strFilePdfDich = strPathDic & "\Dichiarazioni_" & strDittaCorrente.ToUpper & "_" & nIdTel.ToString & ".pdf"
            If System.IO.File.Exists(strFilePdfDich) Then
                Try
                    Kill(strFilePdfDich)
                Catch Err As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130269113801235745, "Non è stato possibile cancellare il file '|" & strFilePdfDich & "|' avente nome uguale a quello che dovrebbe essere creato. Probabilmente il file è in uso." & vbCrLf & "Elaborazione interrotta.")))
                    Return False
                End Try
            End If

            'Elaborazione singola dichiarazione d'intento
            k = 0
            For Each drSelectedRow In dtrSelectedRow
                ' k numbers the temporary files: the first row writes bsdigedi_a0.pdf and the
                ' second writes bsdigedi_a1.pdf. Each path is appended to arFiles in row order,
                ' which is also the page order of the merged file.
                If Not GeneraPdf_ElaboraFile(arFiles, "T", "bsdigedi_a.pdf", drSelectedRow, Nothing, k) Then Return False
                k += 1
            Next

            'Elaborazione generale con tutte le dichiarazioni d'intento
            PdfDoc = New PdfSharp.Pdf.PdfDocument
            For i = 0 To arFiles.Count - 1
                ' Carico il documento da importare
                Dim inputDoc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(arFiles.Item(i).ToString, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                ' Concateno le pagine al mio file pdf
                For j = 0 To inputDoc.PageCount - 1
                    PdfDoc.AddPage(inputDoc.Pages(j))
                Next
                'Libero il PDF
                inputDoc = Nothing
            Next
            PdfDoc.Save(strFilePdfDich)
            PdfDoc.Close()
            PdfDoc = Nothing

            ' The temporary per-row files are deleted after the merged document has been saved, so
            ' only the merged file remains from this pass.
            For i = 0 To arFiles.Count - 1
                System.IO.File.Delete(arFiles.Item(i).ToString)
            Next

            strNamePathFilePDF = strFilePdfDich

            ' dttFiles must already have a NomeFile column. AcceptChanges leaves the new row in
            ' the Unchanged state.
            dttFiles.Rows.Add()
            dttFiles.Rows(dttFiles.Rows.Count - 1)("NomeFile") = strFilePdfDich
            dttFiles.AcceptChanges()

            '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!
            'Elaborazione singola di ogni di dichiarazione d'intento (file allegato nelle email inviate al cliente/fornitore)
            '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!
            k = 0
            ' Second pass over the same rows. arFiles3 is renewed for each row, so each output
            ' file contains only that row's pages. The names carry the company, di_anno,
            ' di_numero, nIdTel and di_conto, for example
            ' Dichiarazione_ABC_<anno>_7_5_<conto>.pdf.
            For Each drSelectedRow3 In dtrSelectedRow
                arFiles3 = New ArrayList
                strFilePdfDich = strPathDic & "\Dichiarazione_" & strDittaCorrente.ToUpper & "_" & CLN__STD.NTSCStr(drSelectedRow3("di_anno")) & "_" & CLN__STD.NTSCStr(drSelectedRow3("di_numero")) & "_" & nIdTel.ToString & "_" & CLN__STD.NTSCStr(drSelectedRow3("di_conto")) & ".pdf"
                If System.IO.File.Exists(strFilePdfDich) Then
                    Try
                        Kill(strFilePdfDich)
                    Catch Err As Exception
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130269113801235746, "Non è stato possibile cancellare il file '|" & strFilePdfDich & "|' avente nome uguale a quello che dovrebbe essere creato. Probabilmente il file è in uso." & vbCrLf & "Elaborazione interrotta.")))
                        Return False
                    End Try
                End If

                ' Temporary names here come from bsdigedi.pdf, so they are bsdigedi0.pdf,
                ' bsdigedi1.pdf and so on, distinct from the first pass's files.
                If Not GeneraPdf_ElaboraFile(arFiles3, "T", "bsdigedi.pdf", drSelectedRow3, Nothing, k) Then Return False
                PdfDoc3 = New PdfSharp.Pdf.PdfDocument
                For i = 0 To arFiles3.Count - 1
                    ' Carico il documento da importare
                    Dim inputDoc As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(arFiles3.Item(i).ToString, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    ' Concateno le pagine al mio file pdf
                    For j = 0 To inputDoc.PageCount - 1
                        PdfDoc3.AddPage(inputDoc.Pages(j))
                    Next
                    'Libero il PDF
                    inputDoc = Nothing
                Next
                'In questo caso è il file che verrà allegato nelle email inviate al cliente/fornitore
                PdfDoc3.Save(strFilePdfDich)
                PdfDoc3.Close()
                PdfDoc3 = Nothing

                For i = 0 To arFiles3.Count - 1
                    System.IO.File.Delete(arFiles3.Item(i).ToString)
                Next

                k += 1
            Next

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills one template. It reads oApp.RptDir\strFileName into a byte buffer, finds every
    ''' placeholder and replaces it in place with text of the same length. It then writes the buffer
    ''' to strPathDic under the template name with nPrgr before ".pdf" (bsdigedi.pdf and 2 give
    ''' bsdigedi2.pdf) and adds that path to arFiles. Because each replacement keeps the byte count,
    ''' the byte offsets recorded in the PDF's cross-reference data stay valid.
    ''' </summary>
    Public Overridable Function GeneraPdf_ElaboraFile(ByRef arFiles As ArrayList, ByVal strQuadro As String, ByVal strFileName As String, ByRef dtrSelectedRow As DataRow, ByRef dttQuadro As DataTable, ByVal nPrgr As Integer) As Boolean
        Dim read123 As System.IO.FileStream = Nothing
        Dim readbuf() As Byte = Nothing
        Dim pos1 As Integer = 0
        Dim pos3 As Integer = 0
        Dim pos As Integer = 0
        Dim pos2 As Integer = 0
        Dim newbuf() As Byte = Nothing
        Dim ElConta As Integer = 0
        Dim strBookmark As String = "", strVal As String = ""

        Try
            ' The output is opened with FileMode.CreateNew, which fails on an existing file, so
            ' any earlier copy is deleted first.
            If System.IO.File.Exists(strPathDic & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf")) Then Kill(strPathDic & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"))

            read123 = New System.IO.FileStream(oApp.RptDir & "\" & strFileName, IO.FileMode.Open, IO.FileAccess.Read)
            ReDim readbuf(CInt(read123.Length))
            read123.Read(readbuf, 0, CInt(read123.Length))
            read123.Close()

            ' The loop stops four bytes before the end so that pos + 3 stays inside the buffer.
            For pos = 0 To readbuf.Length - 4
                ' A placeholder starts with "A", two ASCII digits (codes 48 to 57) and "-", for
                ' example A07-. Its span runs up to the next ")" byte, and the length of that span
                ' sets how many bytes are replaced.
                If ChrW(readbuf(pos)) = "A" AndAlso ChrW(readbuf(pos + 3)) = "-" Then
                    If Asc(ChrW(readbuf(pos + 2))) > 47 And Asc(ChrW(readbuf(pos + 1))) < 58 And _
                       Asc(ChrW(readbuf(pos + 1))) > 47 And Asc(ChrW(readbuf(pos + 2))) < 58 Then
                        pos1 = pos
                        pos2 = pos
                        strBookmark = ""
                        ' Every placeholder must be followed by ")" in the template for this scan
                        ' to end inside the buffer.
                        While Not ChrW(readbuf(pos2)) = ")"
                            strBookmark = strBookmark & ChrW(readbuf(pos2))
                            pos2 += 1
                        End While
                        pos3 = pos2
                        ' Only the first four characters pick the value, so a longer span starting
                        ' A07- selects the same field as A07- alone. The full span, counted from
                        ' "A" up to but not including ")", is the width: A07- followed by 20
                        ' filler bytes gives key A07- and width 24.
                        If strBookmark.Length > 4 Then strBookmark = strBookmark.Substring(0, 4)

                        strVal = GeneraPdf_SostituisciTesto(strBookmark, pos3 - pos1, strQuadro, dtrSelectedRow, dttQuadro, nPrgr)
                        ElConta = pos1
                        ' ASCII encoding turns any non-ASCII character into "?", one byte each, so
                        ' the byte count still equals the width. For the A37- and A38- names,
                        ' ConvCaratteriSpeciali has already replaced the accented vowels it knows.
                        newbuf = System.Text.Encoding.ASCII.GetBytes(strVal.ToCharArray)

                        For ElConta = 0 To newbuf.Length - 1
                            readbuf(pos1 + ElConta) = newbuf(ElConta)
                        Next
                    End If
                End If
            Next
            arFiles.Add(strPathDic & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"))
            read123 = New System.IO.FileStream(strPathDic & "\" & strFileName.Replace(".pdf", nPrgr.ToString & ".pdf"), System.IO.FileMode.CreateNew)
            read123.Write(readbuf, 0, readbuf.Length)
            read123.Flush()
            read123.Close()
            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Turns the value for a bookmark into exactly nLen characters. Only strQuadro "T" has a
    ''' source; for any other value strVal stays empty and the result is nLen spaces. nAllign starts
    ''' at 2, but GeneraPdf_SostituisciTestoTESTA resets it to 0 and may raise it per field. If an
    ''' error is handled without a throw, the spaces filled in at the start are returned.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTesto(ByVal strBookmark As String, ByVal nLen As Integer, ByVal strQuadro As String, ByRef dtrSelectedRow As DataRow, ByRef dttQuadro As DataTable, ByVal nProg As Integer) As String
        Dim strRis As String = "".PadLeft(nLen)
        Dim nPos As Integer, nAllign As Integer = 2
        Dim strVal As String = ""

        Try
            Select Case strQuadro
                Case "T" : strVal = GeneraPdf_SostituisciTestoTESTA(strBookmark, nLen, nAllign, dtrSelectedRow, dttQuadro)

            End Select

            ' Left alignment pads and then cuts, so "ABCDEFG" in width 5 becomes ABCDE. Centre and
            ' right alignment keep the rightmost nLen characters, so the same value aligned right
            ' gives CDEFG. Centre example: "ABC" in width 7 gives two spaces, ABC, then two
            ' spaces. Right example: "42" in width 6 gives four spaces then 42.
            Select Case nAllign
                Case 0      'A sinistra
                    strRis = Left(strVal & "".PadLeft(nLen - Len(Left(strVal, nLen))), nLen)
                Case 1      'Al centro
                    strVal = Right(strVal, nLen)
                    nPos = CLN__STD.NTSCInt((nLen - Len(strVal)) / 2)
                    strRis = "".PadLeft(nPos) & strVal & "".PadLeft(nLen - (Len(strVal) + nPos))
                Case 2      'A destra
                    strVal = Right(strVal, nLen)
                    strRis = "".PadLeft(nLen - Len(strVal)) & strVal
            End Select

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Return strRis
    End Function

    ''' <summary>
    ''' Puts one space between characters, so "12345678" becomes "1 2 3 4 5 6 7 8". Blank or
    ''' whitespace-only input gives "".
    ''' </summary>
    Public Overridable Function GeneraPdf_AddSpaceSep(ByVal strTesto As String) As String
        Dim strRet As String = "", i As Integer = 0, strApp As String = ""

        Try
            If strTesto.Trim <> "" Then
                For i = 0 To Len(strTesto) - 1
                    strApp = strApp & strTesto.Substring(i, 1) & " "
                Next
            End If
            strRet = strApp.Trim
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Return strRet
    End Function

    ''' <summary>
    ''' Maps a four-character placeholder key to its text and sets nAllign to 0 (left), unless the
    ''' case chooses 1 (centre) or 2 (right). Keys not listed, and listed keys whose condition is
    ''' not met, give an empty string. Row-based keys read dtrSelectedRow; the others read this
    ''' object's strDati/nDati fields and flags.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoTESTA(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dtrSelectedRow As DataRow, ByRef dttQuadro As DataTable) As String
        Dim strRet As String
        Dim strVal As String = ""
        Dim nPos As Integer = 0, strPrefissoTel As String = ""

        Try
            strRet = ""
            nAllign = 0
            Select Case strBookmark
                'Quadro A: Informazioni generali
                Case "A01-" : strRet = CLN__STD.NTSCStr(dtrSelectedRow("di_numero")) : nAllign = 2       'Numero dichiarazione
                ' A01-, A02- and A28- are right-aligned, while A03- and A04- are always blank.
                Case "A02-" : strRet = CLN__STD.NTSCStr(dtrSelectedRow("di_anno")) : nAllign = 2         'Anno
                Case "A03-" : strRet = ""
                Case "A04-" : strRet = ""

                Case "A05-" : strRet = strDatiB2
                Case "A06-" : strRet = strDatiB27
                Case "A07-"
                    ' nDatiB34 = -1 switches A07- from strDatiB32 to strDatiB38 and blanks A09-.
                    ' Otherwise A09- is "M" for 0 and "F" for any other value.
                    If nDatiB34 <> -1 Then
                        strRet = strDatiB32
                    Else
                        strRet = strDatiB38
                    End If
                Case "A08-" : strRet = strDatiB33
                Case "A09-"
                    If nDatiB34 <> -1 Then
                        strRet = IIf(nDatiB34 = 0, "M", "F").ToString
                    Else
                        strRet = ""
                    End If
                ' Dates are formatted as ddMMyyyy. A value printing as 01011900 is erased so the
                ' field stays blank, and the eight digits are then spaced out and centred.
                Case "A10-" : strRet = GeneraPdf_AddSpaceSep(CLN__STD.NTSCDate(strDatiB35).ToString("ddMMyyyy").Replace("01011900", "")) : nAllign = 1
                Case "A11-" : strRet = strDatiB36
                Case "A12-" : strRet = strDatiB37
                Case "A13-" : strRet = strDatiB41
                Case "A14-" : strRet = strDatiB42
                Case "A15-" : strRet = strDatiB20
                Case "A16-" : strRet = strDatiB45
                Case "A17-" : strRet = strDatiB46
                Case "A18-"
                    If bDatiSelTab Then
                        strRet = IIf(nDatiB47 = 0, "M", "F").ToString
                    Else
                        strRet = ""
                    End If
                Case "A19-" : strRet = GeneraPdf_AddSpaceSep(CLN__STD.NTSCDate(strDatiB48).ToString("ddMMyyyy").Replace("01011900", "")) : nAllign = 1
                Case "A20-" : strRet = strDatiB49
                Case "A21-" : strRet = strDatiB50
                Case "A22-" : strRet = strDatiB29
                Case "A23-" : strRet = strDatiB31
                Case "A24-"     'Integrazione
                    ' Only a di_integr of exactly "N" leaves A24- blank; any other value,
                    ' including an empty one, prints "X".
                    If CLN__STD.NTSCStr(dtrSelectedRow("di_integr")) = "N" Then
                        strRet = ""
                    Else
                        strRet = "X"
                    End If
                Case "A25-"     'Protocollo telematico
                    If CLN__STD.NTSCStr(dtrSelectedRow("di_integr")) = "N" Then
                        strRet = ""
                    Else
                        strVal = ""
                        ' A25- spreads di_prottel across boxes. It starts with a space, then each
                        ' of the first 17 characters (padded with spaces) followed by one space,
                        ' or three after every fifth. Three more spaces follow, then characters 18
                        ' to 23, each followed by one space, or two after the fourth. That makes 1
                        ' + 17 + 23 + 3 + 13 = 57 characters, left-aligned and then cut or padded
                        ' to the field width.
                        strPrefissoTel = Left(Left(CLN__STD.NTSCStr(dtrSelectedRow("di_prottel")), 17) & "".PadLeft(17), 17)
                        strVal = " "
                        For nPos = 1 To 17
                            strVal = strVal & Mid(strPrefissoTel, nPos, 1)
                            If nPos Mod 5 = 0 Then
                                strVal = strVal & "   "
                            Else
                                strVal = strVal & " "
                            End If
                        Next nPos
                        strVal += "   "
                        strPrefissoTel = Left(Mid(CLN__STD.NTSCStr(dtrSelectedRow("di_prottel")), 18, 6) & "".PadLeft(6), 6)
                        For nPos = 1 To 6
                            strVal = strVal & Mid(strPrefissoTel, nPos, 1)
                            If nPos Mod 4 = 0 Then
                                strVal = strVal & "  "
                            Else
                                strVal = strVal & " "
                            End If
                        Next nPos
                    End If
                    strRet = strVal
                Case "A26-"     'Tipo soggetto IVA = No
                    ' A26- and A27- are mutually exclusive ticks that depend on xx_tpsogiva = "S".
                    ' A34- repeats A27-, and A35- to A39- are blank whenever xx_tpsogiva is "S".
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        strRet = "X"
                    End If
                Case "A27-"     'Tipo soggetto IVA = Si
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = "X"
                    Else
                        strRet = ""
                    End If
                Case "A28-" : strRet = CLN__STD.NTSCStr(dtrSelectedRow("di_anno")) : nAllign = 2
                ' di_desmerce is split at 70 characters: A29- gets the first 70 in upper case and
                ' A99- gets the rest, so a 100-character text puts 30 characters into A99-.
                Case "A29-" : strRet = UCase(Left(CLN__STD.NTSCStr(dtrSelectedRow("di_desmerce")), 70))
                Case "A99-"
                    If CLN__STD.NTSCStr(dtrSelectedRow("di_desmerce")).Length > 70 Then
                        strRet = UCase(CLN__STD.NTSCStr(dtrSelectedRow("di_desmerce")).Substring(70, CLN__STD.NTSCStr(dtrSelectedRow("di_desmerce")).Length - 70))
                    Else
                        strRet = ""
                    End If
                    'Tipo di dichiarazione - Plafond
                Case "A30-"
                    ' di_tipodich selects which of A30- to A33- is filled. Type 1 puts
                    ' di_impmaxplaf, rounded to two decimals, in A30-, and type 2 puts it in A31-.
                    ' Type 3 fills A32- with di_datainval and A33- with di_datascad. Any other
                    ' di_tipodich leaves all four blank.
                    Select Case CLN__STD.NTSCStr(dtrSelectedRow("di_tipodich"))
                        Case "1" : strRet = CLN__STD.NTSCStr(Math.Round(CLN__STD.NTSCDec(dtrSelectedRow("di_impmaxplaf")), 2)) : nAllign = 2
                        Case "2", "3" : strRet = ""
                    End Select
                    'Tipo di dichiarazione - Singola operazione
                Case "A31-"
                    Select Case CLN__STD.NTSCStr(dtrSelectedRow("di_tipodich"))
                        Case "1", "3" : strRet = ""
                        Case "2" : strRet = CLN__STD.NTSCStr(Math.Round(CLN__STD.NTSCDec(dtrSelectedRow("di_impmaxplaf")), 2)) : nAllign = 2
                    End Select
                Case "A32-"
                    Select Case CLN__STD.NTSCStr(dtrSelectedRow("di_tipodich"))
                        Case "1", "2" : strRet = ""
                        Case "3" : strRet = GeneraPdf_AddSpaceSep(CLN__STD.NTSCDate(dtrSelectedRow("di_datainval")).ToString("ddMMyyyy").Replace("01011900", "")) : nAllign = 2
                    End Select
                    'Tipo di dichiarazione - valida sino al
                Case "A33-"
                    Select Case CLN__STD.NTSCStr(dtrSelectedRow("di_tipodich"))
                        Case "1", "2" : strRet = ""
                        Case "3" : strRet = GeneraPdf_AddSpaceSep(CLN__STD.NTSCDate(dtrSelectedRow("di_datascad")).ToString("ddMMyyyy").Replace("01011900", "")) : nAllign = 2
                    End Select
                Case "A34-"
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = "X"
                    Else
                        strRet = ""
                    End If
                Case "A35-"     'Codice Fiscale
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        strRet = UCase(CLN__STD.NTSCStr(dtrSelectedRow("xx_codfis")))
                    End If
                Case "A36-"     'Partita Iva
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        strRet = CLN__STD.NTSCStr(dtrSelectedRow("xx_pariva"))
                    End If
                Case "A37-"
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        ' When xx_persfg is "F", A37- to A39- take xx_cognome, xx_nome and
                        ' xx_sesso. Any other value puts the left-trimmed xx_descr1 in A37- and
                        ' blanks A38- and A39-. Names pass through ConvCaratteriSpeciali before
                        ' they are upper-cased.
                        If CLN__STD.NTSCStr(dtrSelectedRow("xx_persfg")) = "F" Then
                            strRet = UCase(ConvCaratteriSpeciali(CLN__STD.NTSCStr(dtrSelectedRow("xx_cognome"))))
                        Else
                            strRet = UCase(ConvCaratteriSpeciali(LTrim(CLN__STD.NTSCStr(dtrSelectedRow("xx_descr1")))))
                        End If
                    End If
                Case "A38-"
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        If CLN__STD.NTSCStr(dtrSelectedRow("xx_persfg")) = "F" Then
                            strRet = UCase(ConvCaratteriSpeciali(CLN__STD.NTSCStr(dtrSelectedRow("xx_nome"))))
                        Else
                            strRet = ""
                        End If
                    End If
                Case "A39-"
                    If CLN__STD.NTSCStr(dtrSelectedRow("xx_tpsogiva")) = "S" Then
                        strRet = ""
                    Else
                        If CLN__STD.NTSCStr(dtrSelectedRow("xx_persfg")) = "F" Then
                            strRet = UCase(CLN__STD.NTSCStr(dtrSelectedRow("xx_sesso")))
                        Else
                            strRet = ""
                        End If
                    End If
                Case "A40-" : strRet = ""
                Case "A41-"
                    If strTipoPlafond = "S" Then
                        strRet = "X" : nAllign = 0
                    Else
                        strRet = ""
                    End If
                Case "A42-"
                    If strTipoPlafond = "M" Then
                        strRet = "X" : nAllign = 0
                    Else
                        strRet = ""
                    End If
                    'Quadro B
                Case "A43-"
                    ' Each of A43- to A48- is ticked only when its field, nDatiB49 to nDatiB54,
                    ' equals exactly 1. A43- stays left-aligned, while the others are centred.
                    If nDatiB49 = 1 Then
                        strRet = "X" : nAllign = 0
                    Else
                        strRet = ""
                    End If
                Case "A44-"
                    If nDatiB50 = 1 Then
                        strRet = "X" : nAllign = 1
                    Else
                        strRet = ""
                    End If
                Case "A45-"
                    If nDatiB51 = 1 Then
                        strRet = "X" : nAllign = 1
                    Else
                        strRet = ""
                    End If
                Case "A46-"
                    If nDatiB52 = 1 Then
                        strRet = "X" : nAllign = 1
                    Else
                        strRet = ""
                    End If
                Case "A47-"
                    If nDatiB53 = 1 Then
                        strRet = "X" : nAllign = 1
                    Else
                        strRet = ""
                    End If
                Case "A48-"
                    If nDatiB54 = 1 Then
                        strRet = "X" : nAllign = 1
                    Else
                        strRet = ""
                    End If
                Case "A49-"
                    ' A49- to A51- are all blank while nDatiA4 is 0. Otherwise A49- takes
                    ' strDatiB52, A50- takes the spaced strDatiB56 date, and A51- gets an X when
                    ' nDatiB59 is non-zero.
                    If nDatiA4 = 0 Then
                        strRet = ""
                    Else
                        strRet = strDatiB52
                    End If
                Case "A50-"
                    If nDatiA4 = 0 Then
                        strRet = ""
                    Else
                        strRet = GeneraPdf_AddSpaceSep(CLN__STD.NTSCDate(strDatiB56).ToString("ddMMyyyy").Replace("01011900", "")) : nAllign = 1
                    End If
                Case "A51-"
                    If nDatiA4 = 0 Then
                        strRet = ""
                    Else
                        strRet = IIf(nDatiB59 = 0, "", "X").ToString
                    End If

            End Select

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Return strRet
    End Function

    ''' <summary>
    ''' Finds the page of strAsriFileric (a field, not a parameter) that mentions this row's
    ''' di_prottel. It saves that page alone as
    ''' Ricevuta_&lt;company&gt;_&lt;anno&gt;_&lt;numero&gt;_&lt;idtel&gt;_&lt;conto&gt;.pdf in
    ''' strPathDic and returns the path in strFileRic. Only the first matching page is copied. When
    ''' no page matches, strFileRic stays "" and the function still returns True.
    ''' </summary>
    Public Overridable Function SpezzaPdf(ByVal dtrRow As DataRow, ByRef strFileRic As String) As Boolean
        Dim PdfDoc As PdfSharp.Pdf.PdfDocument
        Dim bFind As Boolean = False, strFilePdfRic As String = "", Appo As String
        Dim j As Integer, k As Integer, rd As System.IO.StreamReader, strFind As String = ""

        Try
            PdfDoc = PdfSharp.Pdf.IO.PdfReader.Open(strAsriFileric, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            bFind = False
            strFileRic = ""
            For j = 0 To PdfDoc.Pages.Count - 1
                Appo = ""

                ' Each page's Contents is treated as a PdfArray of streams. Each stream is written
                ' as raw bytes to AscDir\dic.txt and read back as text, and the search covers one
                ' stream at a time, so the text must lie within a single stream.
                For k = 0 To CType(PdfDoc.Pages(j).Contents, PdfSharp.Pdf.PdfArray).Elements.Count - 1
                    Appo = CLN__STD.NTSCStr(CType(PdfDoc.Pages(j).Contents, PdfSharp.Pdf.PdfArray).Elements.GetDictionary(k).Stream.Value)
                    IO.File.Delete(oApp.AscDir & "\dic.txt")
                    Dim str As New System.IO.FileStream(oApp.AscDir & "\dic.txt", System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    Dim wr As New System.IO.BinaryWriter(str)
                    wr.Write(CType(PdfDoc.Pages(j).Contents, PdfSharp.Pdf.PdfArray).Elements.GetDictionary(k).Stream.Value)
                    wr.Close()
                    rd = New System.IO.StreamReader(oApp.AscDir & "\dic.txt")
                    Appo = Appo & rd.ReadToEnd() & vbCrLf
                    rd.Close()
                    rd.Dispose()
                    rd = Nothing

                    ' The search text is the first 17 and the last 6 characters of di_prottel
                    ' joined by " - ". A 23-digit value 12345678901234567890123 becomes
                    ' 12345678901234567 - 890123.
                    strFind = Left(CLN__STD.NTSCStr(dtrRow("di_prottel")), 17) & " - " & Right(CLN__STD.NTSCStr(dtrRow("di_prottel")), 6)
                    If InStr(Appo, strFind) > 0 Then
                        bFind = True
                        Exit For
                    End If
                Next

                If bFind Then
                    'Carico il file e salvo in un file temoporaneo la singola ricevuta telematica
                    Dim PdfDocRic As PdfSharp.Pdf.PdfDocument
                    PdfDocRic = New PdfSharp.Pdf.PdfDocument
                    PdfDocRic.AddPage(PdfDoc.Pages(j))

                    strFilePdfRic = strPathDic & "\Ricevuta_" & strDittaCorrente.ToUpper & "_" & CLN__STD.NTSCStr(dtrRow("di_anno")) & "_" & CLN__STD.NTSCStr(dtrRow("di_numero")) & "_" & CLN__STD.NTSCStr(dtrRow("di_idtel")) & "_" & CLN__STD.NTSCStr(dtrRow("di_conto")) & ".pdf"
                    PdfDocRic.Save(strFilePdfRic)
                    PdfDocRic.Close()
                    PdfDocRic.Dispose()
                    PdfDocRic = Nothing
                    strFileRic = strFilePdfRic
                    Exit For
                End If

            Next
            Return True

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates a selection-list code. A code of 0 means none and is accepted with an empty
    ''' description. Otherwise the code must exist in TABLSEL, and GetListsel, filtered by
    ''' bSediCliente, must return at least one LISTSEL row. Each failure raises a message naming
    ''' clients or suppliers and returns False.
    ''' </summary>
    Public Overridable Function edCodlsel_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Dim dsTmp As DataSet = Nothing
        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If Not oCldGedi.ValCodiceDb(CLN__STD.NTSCStr(nCod), strDittaCorrente, "TABLSEL", _
                                                             "N", strDescr, Nothing, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136841794215749, "Cod. Lista selezionata " & CLN__STD.NTSCStr(IIf(bSediCliente, "clienti", "fornitori")) & " inesistente.")))
                Return False
            End If

            oCldGedi.GetListsel(strDittaCorrente, nCod, bSediCliente, dsTmp)
            If dsTmp.Tables("LISTSEL").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136845336640265, "ATTENZIONE" & vbCrLf & _
                                                                    "La lista selezionata indicata," & vbCrLf & _
                                                                    "non contiene " & CLN__STD.NTSCStr(IIf(bSediCliente, "clienti", "fornitori")) & " sui quali eseguire l'elaborazione.")))
                Return False
            End If

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A non-zero account must exist in ANAGRA, and its an_tipo must be "C" when bSediCliente is
    ''' set and "F" otherwise. strDescr receives the description from ValCodiceDb.
    ''' </summary>
    Public Overridable Function edConto_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Dim dtTmp As New DataTable

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If Not oCldGedi.ValCodiceDb(CLN__STD.NTSCStr(nCod), strDittaCorrente, "ANAGRA", _
                                                                "N", strDescr, dtTmp, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136848274485908, "Cod. " & CLN__STD.NTSCStr(IIf(bSediCliente, "Cliente", "Fornitore")) & " inesistente.")))
                Return False
            End If

            If Not (CLN__STD.NTSCStr(dtTmp.Rows(0)("an_tipo")) = CLN__STD.NTSCStr(IIf(bSediCliente, "C", "F"))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136848312454801, "Il conto indicato deve essere un " & CLN__STD.NTSCStr(IIf(bSediCliente, "cliente", "fornitore")) & ".")))
                Return False
            End If

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A non-zero code must exist in TABCIVA with tb_tipiva "3"; any other type is refused with a
    ''' message.
    ''' </summary>
    Public Overridable Function edCodese_Validated(ByVal nCod As Integer, ByRef strDescr As String) As Boolean
        Dim dtTmp As New DataTable

        Try
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            If Not oCldGedi.ValCodiceDb(CLN__STD.NTSCStr(nCod), strDittaCorrente, "TABCIVA", _
                                                             "N", strDescr, dtTmp, "", "", "") Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136848274485809, "Cod. Esenzione IVA inesistente.")))
                Return False
            End If

            If Not CLN__STD.NTSCStr(dtTmp.Rows(0)("tb_tipiva")) = "3" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130136848312454807, "Cod. Esenzione IVA non corretto, in quanto non di tipo: 'Acq. art.8 2°comma'.")))
                Return False
            End If

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shortest overload: it passes bAggDatidich True, bAggCodese False, nCodese 0 and an empty
    ''' strDesmerce.
    ''' </summary>
    Public Overridable Overloads Function GeneraDichint(ByVal bLista As Boolean, ByVal nCod As Integer, _
                                                      ByVal bCliente As Boolean, ByVal nConto As Integer, _
                                                      ByVal strTipoDich As String, _
                                                      ByVal dtDataemis As Date, ByVal dtDatainval As Date, ByVal dtDatascad As Date, _
                                                      ByVal strDescr As String, ByVal dImporto As Decimal, _
                                                      ByVal strNumCliente As String, ByVal strDatcliente As String, _
                                                      ByRef bMsg As Boolean) As Boolean
        Try
            Return GeneraDichint(bLista, nCod, _
                                                  bCliente, nConto, _
                                                  strTipoDich, _
                                                  dtDataemis, dtDatainval, dtDatascad, _
                                                  strDescr, dImporto, _
                                                  strNumCliente, strDatcliente, _
                                                  bMsg, _
                                                  True, False, 0, "")
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Overloads Function GeneraDichint(ByVal bLista As Boolean, ByVal nCod As Integer, _
                                                      ByVal bCliente As Boolean, ByVal nConto As Integer, _
                                                      ByVal strTipoDich As String, _
                                                      ByVal dtDataemis As Date, ByVal dtDatainval As Date, ByVal dtDatascad As Date, _
                                                      ByVal strDescr As String, ByVal dImporto As Decimal, _
                                                      ByVal strNumCliente As String, ByVal strDatcliente As String, _
                                                      ByRef bMsg As Boolean, _
                                                      ByVal bAggDatidich As Boolean, ByVal bAggCodese As Boolean, ByVal nCodese As Integer) As Boolean
        Try
            Dim objRet As Object = Nothing
            Dim arrNomiParam As ArrayList = New ArrayList(New Object() {bLista, nCod, _
                                                                        bCliente, nConto, _
                                                                        strTipoDich, _
                                                                        dtDataemis, dtDatainval, dtDatascad, _
                                                                        strDescr, dImporto, _
                                                                        strNumCliente, strDatcliente, _
                                                                        bMsg, _
                                                                        bAggDatidich, bAggCodese, nCodese})

            ' If a custom implementation handles the call, bMsg is read back from slot 12 of the
            ' parameter list before its result is returned.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, arrNomiParam, objRet) Then
                bMsg = CBool(arrNomiParam(12))
                Return objRet
            End If

            ' Adds an empty strDesmerce and goes through the full overload, which offers the
            ' custom hook again.
            Return GeneraDichint(bLista, nCod, _
                                                      bCliente, nConto, _
                                                      strTipoDich, _
                                                      dtDataemis, dtDatainval, dtDatascad, _
                                                      strDescr, dImporto, _
                                                      strNumCliente, strDatcliente, _
                                                      bMsg, _
                                                      bAggDatidich, bAggCodese, nCodese, "")

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Overloads Function GeneraDichint(ByVal bLista As Boolean, ByVal nCod As Integer, _
                                                      ByVal bCliente As Boolean, ByVal nConto As Integer, _
                                                      ByVal strTipoDich As String, _
                                                      ByVal dtDataemis As Date, ByVal dtDatainval As Date, ByVal dtDatascad As Date, _
                                                      ByVal strDescr As String, ByVal dImporto As Decimal, _
                                                      ByVal strNumCliente As String, ByVal strDatcliente As String, _
                                                      ByRef bMsg As Boolean, _
                                                      ByVal bAggDatidich As Boolean, ByVal bAggCodese As Boolean, ByVal nCodese As Integer, _
                                                      ByVal strDesmerce As String) As Boolean

        Dim dsTmp As DataSet = Nothing
        Try
            Dim objRet As Object = Nothing
            Dim arrNomiParam As ArrayList = New ArrayList(New Object() {bLista, nCod, _
                                                                        bCliente, nConto, _
                                                                        strTipoDich, _
                                                                        dtDataemis, dtDatainval, dtDatascad, _
                                                                        strDescr, dImporto, _
                                                                        strNumCliente, strDatcliente, _
                                                                        bMsg, _
                                                                        bAggDatidich, bAggCodese, nCodese, strDesmerce})

            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, Reflection.MethodBase.GetCurrentMethod, arrNomiParam, objRet) Then
                bMsg = CBool(arrNomiParam(12))
                Return objRet
            End If

            ' The declaration type sent to the data layer comes from bSediCliente and the year
            ' from nSediAnno. The bCliente parameter is passed separately and does not affect
            ' either.
            Return oCldGedi.GeneraDichint(strDittaCorrente, _
                                                      CLN__STD.NTSCStr(IIf(bSediCliente, "C", "F")), nSediAnno, _
                                                      bLista, _
                                                      bCliente, nCod, nConto, _
                                                      strTipoDich, _
                                                      dtDataemis, dtDatainval, dtDatascad, _
                                                      strDescr, dImporto, _
                                                      strNumCliente, strDatcliente, _
                                                      bMsg, _
                                                      bAggDatidich, bAggCodese, nCodese, strDesmerce)

        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region "TT Dichint"
    ''' <summary>
    ''' Returns False without a message when nConto is not found in ANAGRA. On success, dttTmp holds
    ''' what ValCodiceDb filled in.
    ''' </summary>
    Public Overridable Function LeggiAnagra(ByVal nConto As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim strDescr As String = ""
        Try
            If Not oCldGedi.ValCodiceDb(CLN__STD.NTSCStr(nConto), strDittaCorrente, "ANAGRA", _
                                                             "N", strDescr, dttTmp, "", "", "") Then
                Return False
            End If

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function RiempiTTDichint(ByVal dtrRow As DataRow) As Boolean
        Try
            ' Forwards the row to the data layer together with lInstidTTDichint.
            Return oCldGedi.RiempiTTDichint(lInstidTTDichint, dtrRow)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDatiRevoca(ByVal dtDatastampa As Date, ByVal dtDatarevoca As Date, _
                                                ByVal dtrSelectedRow() As DataRow) As Boolean
        Try
            ' Passes the print and revocation dates for the selected rows to the data layer, with
            ' the current company, the "C"/"F" type from bSediCliente, and nSediAnno.
            Return oCldGedi.AggiornaDatiRevoca(strDittaCorrente, CLN__STD.NTSCStr(IIf(bSediCliente, "C", "F")), nSediAnno, dtDatastampa, dtDatarevoca, dtrSelectedRow)
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region "Gestione Prinot"
    ''' <summary>
    ''' Loads the data for strModiTipo, nModiAnno and nModiNumero and adds derived columns.
    ''' xx_imponib is pn_imponib when pn_tregiva is "A" or "T", and its negation for "V", "C" and
    ''' "S". Rows with xx_tipiva '3' are copied into a new PRINOT2 table. Unless strModiTipodich is
    ''' "3", the first DICHINT row gets the sum of those signed amounts in xx_impeva and the rest of
    ''' di_impmaxplaf in xx_impres. For example, a plafond of 10000 with 4000 under "A" and 1000
    ''' under "V" gives 3000 and 7000.
    ''' </summary>
    Public Overridable Function ApriModi(ByRef ds As DataSet) As Boolean
        Dim bRit As Boolean = False
        Dim dr() As DataRow, dr1() As DataRow, drow As DataRow, drowSel As DataRow
        Dim dtTmp As New DataTable
        dr = Nothing
        Dim i As Integer = 0
        Dim dBase As Decimal = 0
        Dim strTreg As String
        Try
            bRit = oCldGedi.GetDataModi(strDittaCorrente, _
                                  strModiTipo, nModiAnno, nModiNumero, _
                                  ds, bCollega_MG_DI)
            If Not bRit Then Return False

            For Each drow In ds.Tables("PRINOT").Rows
                strTreg = CLN__STD.NTSCStr(drow("pn_tregiva"))
                If strTreg = "A" OrElse _
                   strTreg = "T" Then
                    drow("xx_imponib") = drow("pn_imponib")
                ElseIf strTreg = "V" OrElse _
                       strTreg = "C" OrElse _
                       strTreg = "S" Then
                    drow("xx_imponib") = -1 * CLN__STD.NTSCDec(drow("pn_imponib"))
                End If
                ' Each derived change is accepted at once, so the computed columns do not leave
                ' rows marked as modified.
                drow.AcceptChanges()
            Next drow

            'Raggruppo tutti i documenti con codice IVA art. 8 com. 2
            dtTmp = ds.Tables("PRINOT").Clone
            dtTmp.TableName = "PRINOT2"
            ds.Tables.Add(dtTmp)
            dr1 = ds.Tables("PRINOT").Select("xx_tipiva = '3'")
            For i = 0 To dr1.Length - 1
                ds.Tables("PRINOT2").Rows.Add(ds.Tables("PRINOT2").NewRow)
                ' Every earlier copy is accepted straight away, so the only row in the Added state
                ' is the one just created, and ItemArray copies all the column values into it.
                ds.Tables("PRINOT2").Select("", "", DataViewRowState.Added)(0).ItemArray = dr1(i).ItemArray
                ds.Tables("PRINOT2").AcceptChanges()
            Next

            If Not (strModiTipodich = "3") Then

                dr = ds.Tables("PRINOT").Select("xx_tipiva = '3'")
                If dr.Length > 0 Then
                    For i = 0 To dr.Length - 1
                        dBase += CLN__STD.NTSCDec(dr(i)("xx_imponib"))
                    Next

                    ' This needs at least one DICHINT row. When no PRINOT row has xx_tipiva '3',
                    ' both totals are left untouched.
                    ds.Tables("DICHINT").Rows(0)("xx_impeva") = dBase
                    ds.Tables("DICHINT").Rows(0)("xx_impres") = CLN__STD.NTSCDec(ds.Tables("DICHINT").Rows(0)("di_impmaxplaf")) - dBase
                    ds.Tables("DICHINT").Rows(0).AcceptChanges()
                End If
            End If

            'Aggiorno la 'Descrizione' causale del MAGAGO con la sua decodifica
            If bCollega_MG_DI Then
                ' Each TESTMAG row gets a readable label for tm_tipork. Codes not listed keep
                ' whatever xx_tipork already held, and AcceptChanges keeps the labels from
                ' counting as edits.
                For Each drowSel In ds.Tables("TESTMAG").Rows
                    Select Case CLN__STD.NTSCStr(drowSel("tm_tipork"))
                        Case "A" : drowSel("xx_tipork") = "Fatt. Imm. emessa"
                        Case "B" : drowSel("xx_tipork") = "DDT emesso"
                        Case "C" : drowSel("xx_tipork") = "Corrispettivo emesso"
                        Case "D" : drowSel("xx_tipork") = "Fattura diff. emessa"
                        Case "E" : drowSel("xx_tipork") = "Nota di Addeb. emessa"
                        Case "F" : drowSel("xx_tipork") = "Ric. Fiscale emessa"
                        Case "I" : drowSel("xx_tipork") = "Riemissione Ric. Fiscali"
                        Case "K" : drowSel("xx_tipork") = "Fattura diff. ricevuta"
                        Case "J" : drowSel("xx_tipork") = "Nota Accr. ricevuta"
                        Case "L" : drowSel("xx_tipork") = "Fattura Imm. ricevuta"
                        Case "M" : drowSel("xx_tipork") = "DDT ricevuto"
                        Case "N" : drowSel("xx_tipork") = "Nota Accr. emessa"
                        Case "P" : drowSel("xx_tipork") = "Fatt. Ric. Fisc. differita"
                        Case "S" : drowSel("xx_tipork") = "Fatt. Ric. Fisc. emessa"
                        Case "T" : drowSel("xx_tipork") = "Carico da produzione"
                        Case "£" : drowSel("xx_tipork") = "Nota accred. diff. emessa"
                        Case "(" : drowSel("xx_tipork") = "Nota accred. diff. ricevuta"
                        Case "Z" : drowSel("xx_tipork") = "Bolla di mov. interna"
                    End Select
                    drowSel.AcceptChanges()
                Next
            End If

            Return True
        Catch Err As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Opens strPath with the program associated with its file type. A missing file or a failed
    ''' start only raises a message and still returns True. An unexpected error is passed to
    ''' GestError with oApp.ErrorLogFile, and the function then returns False by default.
    ''' </summary>
    Public Overridable Function AvviaFile(ByVal strPath As String) As Boolean
        Dim strErrore As String

        Try
            If System.IO.File.Exists(strPath) Then
                Try
                    System.Diagnostics.Process.Start(strPath)
                Catch Err As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129841436674682822, "Al file non è associata nessuna applicazione in grado di aprirlo.")))
                End Try
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128915182256754858, "File non trovato.")))
            End If

            Return True
        Catch Err As Exception
            strErrore = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
