' Business layer for a packing list: one header row in TESTPAC and body rows in MOVPAC, both held
' in the shared DataSet dsShared, with database work handed to the CLDVEPACK accessor oCldPack.
' ApriNuovoPac or ApriPac loads the tables and attaches BeforeColUpdate and AfterColUpdate, which
' check each edit and dispatch by reflection to per-column methods; those methods fill in derived
' values such as quantity, weights and lot number, and each of their writes raises further column
' events. Rows can be bulk-loaded from a warehouse document, an order or another packing list,
' then expanded by size and renumbered in AttribuisciTaglia, and Dividi splits selected rows in
' place. SalvaTestPac must run before SalvaMovpac, because a new header that receives a different
' number passes that number on to every body row. Most methods report errors the same way: the
' message is either rethrown or raised as a remote event.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.OleDb
Imports SytaVan.CLN__STD

''' <summary>
''' Members used without a declaration here (dsShared, strDittaCorrente, bHasChanges,
''' strPrevCelValue, ocldBase, oCleComm) are reached through the CLE__BASE inheritance or the
''' CLN__STD import, so this class shares that state with the base.
''' </summary>
Public Class CLEVEPACK
    Inherits CLE__BASE
    'Direct access to database
    Public oCldPack As CLDVEPACK
    Public bNoModifQuantSuColli As Boolean
    ''' <summary>
    ''' Controls whether editing mp_colli or mp_unmis recomputes mp_quant: 0 always recomputes, -1
    ''' recomputes only while mp_quant is still 0, and any other value leaves mp_quant alone.
    ''' </summary>
    Public lNoModifQuantSuColli As Integer
    ''' <summary>
    ''' Counter number compared with tp_numdoc in SalvaTestPac; only when the two match is the
    ''' counter advanced, and the field then receives the number AggNuma returns.
    ''' </summary>
    Public lNumNuovo As Integer = 0
    ''' <summary>
    ''' While True, OnAddNewRow assigns no keys and SalvaMovpac returns True without writing; Dividi
    ''' sets it around each row it inserts.
    ''' </summary>
    Public bInDuplica As Boolean = False
    ''' <summary>
    ''' Step between consecutive mp_riga values, used by OnAddNewRow and by the renumbering in
    ''' AttribuisciTaglia. The Carica loaders take a parameter with the same name, which hides this
    ''' field inside them.
    ''' </summary>
    Public lIncremContatoreRiga As Decimal = 0
    ''' <summary>
    ''' Header keys cached by ApriPac from TESTPAC (packing number, year, series, date and the
    ''' linked document fields below); OnAddNewRow stamps them onto each row typed into the grid.
    ''' </summary>
    Public lNumPack As Integer = 0
    Public lAnnoPack As Integer = 0
    Public strSeriePack As String = ""
    Public dtDataPack As DateTime
    Public strTp_mmtipork As String = ""
    Public nTp_mmanno As Integer = 0
    Public strTp_mmserie As String = ""
    Public lTp_mmnumdoc As Integer = 0
    ''' <summary>
    ''' When True, BeforeColUpdate_xx_lottox accepts any non-blank lot text as typed instead of
    ''' requiring a number and padding it to nine digits.
    ''' </summary>
    Public bLottoNew As Boolean = False
    ''' <summary>
    ''' Language code set by ComponiDescrizione from an_codling; when it is non-zero,
    ''' BeforeColUpdate_mp_codart takes descriptions from the article's language row if one exists.
    ''' </summary>
    Public nTabling As Integer
    ''' <summary>
    ''' Set by SalvaTestPac when the counter handed back a different number for a new header and the
    ''' header and rows were renumbered.
    ''' </summary>
    Public bNumChanged As Boolean = False
    ''' <summary>
    ''' Selects where row measures come from: "-1" from the article, "1" from the source document,
    ''' "2" zeros, anything else ones (see RilevaMisureVolume). BeforeColUpdate_mp_codart copies
    ''' article measures only for "-1".
    ''' </summary>
    Public strTipoRilevaMisure As String = ""
    ''' <summary>
    ''' When True, the Carica loaders continue numbering from dIndiceMemo and AttribuisciTaglia
    ''' starts after the highest mp_riga already in MOVPAC.
    ''' </summary>
    Public bAggiungiRighe As Boolean
    ''' <summary>
    ''' Last row index produced by a loader, kept so that a following load with bAggiungiRighe
    ''' continues from it.
    ''' </summary>
    Public dIndiceMemo As Decimal
    ''' <summary>
    ''' Base for the renumbering in AttribuisciTaglia. It is refreshed from MOVPAC there only when
    ''' bAggiungiRighe is True; otherwise the stored value is used, which is 0 until first set.
    ''' </summary>
    Public dMaxRiga As Decimal
    ''' <summary>
    ''' When True, BeforeColUpdate_mp_codart accepts size-and-colour articles (non-zero ar_codtagl),
    ''' which it otherwise rejects.
    ''' </summary>
    Public bInDividi As Boolean
    ''' <summary>
    ''' When False, Dividi resets xx_selez to 'N' on every MOVPAC row after splitting.
    ''' </summary>
    Public bDopoDividiMantieniSelezione As Boolean = False

    ''' <summary>
    ''' Backing values for the read-only properties below: Moduli returns 4 and the five others
    ''' return 0, and no member of this class changes them.
    ''' </summary>
    Private Moduli_P As Integer = 4
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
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
    ''' The accessor name is switched from BD__BASE to BDVEPACK ahead of MyBase.Init. The cast that
    ''' follows expects ocldBase to be a CLDVEPACK once the base has run, and throws
    ''' InvalidCastException otherwise; there is no handler here, so that error reaches the caller.
    ''' The base call's result is not checked, and True is returned whenever the method completes.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEPACK"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        'Inserire qui eventuale inizializzazioni del database accessor
        oCldPack = CType(ocldBase, CLDVEPACK)
        oCldPack.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Checks run before a header write. Each failure raises its message as a remote event and
    ''' returns False, so SalvaTestPac stops before touching the counter or the database.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestPac(ByVal bNuovo As Boolean) As Boolean
        Try
            ' An empty body is refused whether the header is new or existing.
            If dsShared.Tables("MOVPAC").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128707820893809548, "Inserire almeno una riga nel corpo.")))
                Return False
            End If
            ' Optimistic concurrency for existing headers: the tp_ultagg loaded with the document
            ' is compared, as text, with the value now stored for the same year, series and
            ' number. SalvaTestPac stamps a fresh tp_ultagg on every save, so any save made
            ' elsewhere since loading makes the two differ. A missing row yields ControllaUltAgg's
            ' fallback date, which also differs.
            If Not bNuovo Then
                If NTSCStr(dsShared.Tables("TESTPAC").Rows(0).Item("tp_ultagg")) <> NTSCStr(ControllaUltAgg(NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_anno")), NTSCStr(dsShared.Tables("TESTPAC").Rows(0).Item("tp_serie")), NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_numdoc")))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128708074611176055, "La Packing List che si cerca di salvare è stata modificata da un altro utente o sessione. E' possibile solo ripristinare.")))
                    Return False
                End If
            End If
            ' tp_anno must equal the calendar year of tp_datdoc; for example, a year field one
            ' lower than the date's year is refused.
            If NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_anno")) <> NTSCDate(dsShared.Tables("TESTPAC").Rows(0).Item("tp_datdoc")).Year Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128794399113589815, "La data documento non è compresa nell'anno indicato.")))
                Return False
            End If
            Return True
        Catch Err As Exception
            ' Shared error pattern used throughout the class: GestError formats the exception,
            ' then GestErrorCallThrow decides whether it is rethrown as NTSException or raised as
            ' a remote event, in which case this method returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes the header row. Validation runs first (skipped on delete), then the timestamp and
    ''' firm are set. A new header may be renumbered and is written with 'A'; an existing one is
    ''' written with 'D' or 'M'. Renumbering also rewrites mp_numdoc on every MOVPAC row, so this
    ''' must run before SalvaMovpac writes the body.
    ''' </summary>
    Public Overridable Function SalvaTestPac(ByVal bDelete As Boolean, ByVal bNuovo As Boolean) As Boolean
        Dim strErrore As String = ""
        Dim i As Integer = 0
        Try
            If Not bDelete Then
                If Not Me.TestPreSalvaTestPac(bNuovo) Then
                    Return False
                End If
            End If
            'CONTROllO ESISTENZA NUMERO PRIMA DI AGGIORNARE I CONTATORI
            dsShared.Tables("TESTPAC").Rows(0).Item("tp_ultagg") = Now()
            dsShared.Tables("TESTPAC").Rows(0).Item("codditt") = strDittaCorrente
            If bNuovo Then
                bNumChanged = False
                ' The counter is advanced only while tp_numdoc still holds the number in
                ' lNumNuovo; a number entered by hand goes straight to the insert.
                If lNumNuovo = NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_numdoc")) Then
                    lNumNuovo = oCldPack.AggNuma(strDittaCorrente, "V", NTSCStr(dsShared.Tables("TESTPAC").Rows(0).Item("tp_serie")), NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_anno")), NTSCInt(dsShared.Tables("TESTPAC").Rows(0).Item("tp_numdoc")), True, True, strErrore, Nothing)
                    ' When AggNuma reports a message, the message is shown. A non-zero returned
                    ' number is then applied to the header and every body row and bNumChanged is
                    ' set, while 0 aborts the save. Example: tp_numdoc 15, with AggNuma returning
                    ' 16 and a message, leaves the header and all rows at 16.
                    If strErrore <> "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", strErrore))
                        If lNumNuovo <> 0 Then
                            bNumChanged = True
                            dsShared.Tables("TESTPAC").Rows(0).Item("tp_numdoc") = lNumNuovo
                            For i = 0 To dsShared.Tables("MOVPAC").Rows.Count - 1
                                dsShared.Tables("MOVPAC").Rows(i).Item("mp_numdoc") = lNumNuovo
                            Next
                        Else
                            Return False
                        End If
                    End If
                End If
                If Not oCldPack.ScriviSuTestPac(dsShared.Tables("TESTPAC"), "A") Then
                    Return False
                End If
            Else
                ' Existing header: bDelete chooses the 'D' write, otherwise 'M'; no counter work
                ' is done.
                If bDelete Then
                    If Not oCldPack.ScriviSuTestPac(dsShared.Tables("TESTPAC"), "D") Then
                        Return False
                    End If
                Else
                    If Not oCldPack.ScriviSuTestPac(dsShared.Tables("TESTPAC"), "M") Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                ' Exit Try falls through to the end of the function, which then returns its
                ' default value False.
                Exit Try
            End If

        End Try
    End Function
    ''' <summary>
    ''' Only rows added or modified since the last accept are checked; unchanged and deleted rows
    ''' are not examined.
    ''' </summary>
    Public Overridable Function TestPreSalvaMovPac() As Boolean
        Dim lRigheToProcess() As DataRow = Nothing
        Dim i As Integer = 0

        lRigheToProcess = dsShared.Tables("MOVPAC").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Try
            For i = 0 To lRigheToProcess.Length - 1
                ' A single row with a blank article refuses the whole body save.
                If NTSCStr(lRigheToProcess(i).Item("mp_codart")).Trim() = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128707819115516917, "Il codice articolo è un campo obbligatorio.")))
                    Return False
                End If
                ' Padded codes are trimmed in place, e.g. 'AB1  ' becomes 'AB1'. The handlers are
                ' attached at this point, so this write also runs BeforeColUpdate and its article
                ' lookup.
                If NTSCStr(lRigheToProcess(i).Item("mp_codart")) <> NTSCStr(lRigheToProcess(i).Item("mp_codart")).Trim() Then
                    lRigheToProcess(i).Item("mp_codart") = NTSCStr(lRigheToProcess(i).Item("mp_codart")).Trim()
                End If
            Next
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes the whole MOVPAC table through ScriviSuMovPac after validation and stamping. During a
    ''' Dividi insertion (bInDuplica) it reports success without writing.
    ''' </summary>
    Public Overridable Function SalvaMovpac(ByVal bDelete As Boolean) As Boolean
        Try
            If bInDuplica Then
                Return True
            End If
            If Not bDelete Then
                If Not TestPreSalvaMovPac() Then
                    Return False
                End If
            End If
            ' Runs after validation and before the write, so added and changed rows carry the
            ' current time and firm when stored.
            Call AggiornaData()
            If Not oCldPack.ScriviSuMovPac(strDittaCorrente, dsShared.Tables("MOVPAC")) Then
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Fills the given table through LeggiTabellaMovPac and returns its result; after a handled
    ''' error the function returns its default False.
    ''' </summary>
    Public Overridable Function CreaMovPac(ByRef dttMovPac As DataTable) As Boolean
        Try
            Return oCldPack.LeggiTabellaMovPac(dttMovPac)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Prepares an empty document in the dataset passed in. The tables are read and their column
    ''' defaults are set, dsShared is pointed at the dataset, the column handlers are attached, and
    ''' bHasChanges is cleared last so that loading does not count as an edit.
    ''' </summary>
    Public Overridable Function ApriNuovoPac(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not oCldPack.LeggiTabellaTestPac(ds) Then
                Return False
            End If
            ' Database defaults are applied first, then SetDefaultValue runs on the same dataset.
            Me.ocldBase.SetTableDefaultValueFromDB("MOVPAC", ds)
            Me.ocldBase.SetTableDefaultValueFromDB("TESTPAC", ds)
            SetDefaultValue(ds)
            dsShared = ds
            ' Gestione eventi da griglie dlg
            AddHandler dsShared.Tables("MOVPAC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("MOVPAC").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("TESTPAC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TESTPAC").ColumnChanged, AddressOf AfterColUpdate
            bHasChanges = False
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Loads an existing packing list with CaricaPac. Unlike ApriNuovoPac, it caches the header
    ''' keys into the fields OnAddNewRow uses; if no header row was loaded, those fields keep their
    ''' earlier values.
    ''' </summary>
    Public Overridable Function ApriPac(ByVal strDitta As String, _
                                        ByVal lAnno As Integer, _
                                        ByVal strSerie As String, _
                                        ByVal lNum As Integer, _
                                        ByRef dsPack As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            If Not oCldPack.CaricaPac(strDitta, lAnno, strSerie, lNum, dsPack) Then
                Return False
            End If
            Me.ocldBase.SetTableDefaultValueFromDB("MOVPAC", dsPack)
            Me.ocldBase.SetTableDefaultValueFromDB("TESTPAC", dsPack)
            SetDefaultValue(dsPack)
            If dsPack.Tables("TESTPAC").Rows.Count > 0 Then
                lNumPack = NTSCInt(dsPack.Tables("TESTPAC").Rows(0).Item("tp_numdoc"))
                lAnnoPack = NTSCInt(dsPack.Tables("TESTPAC").Rows(0).Item("tp_anno"))
                strSeriePack = NTSCStr(dsPack.Tables("TESTPAC").Rows(0).Item("tp_serie"))
                dtDataPack = NTSCDate(dsPack.Tables("TESTPAC").Rows(0).Item("tp_datdoc"))
                strTp_mmtipork = NTSCStr(dsPack.Tables("TESTPAC").Rows(0).Item("tp_mmtipork"))
                nTp_mmanno = NTSCInt(dsPack.Tables("TESTPAC").Rows(0).Item("tp_mmanno"))
                strTp_mmserie = NTSCStr(dsPack.Tables("TESTPAC").Rows(0).Item("tp_mmserie"))
                lTp_mmnumdoc = NTSCInt(dsPack.Tables("TESTPAC").Rows(0).Item("tp_mmnumdoc"))
            End If
            ' dsShared must point at the loaded dataset before the handlers are attached, since
            ' the handlers and the row methods read it.
            dsShared = dsPack
            ' Gestione eventi da griglie dlg
            AddHandler dsShared.Tables("MOVPAC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("MOVPAC").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("TESTPAC").ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables("TESTPAC").ColumnChanged, AddressOf AfterColUpdate
            bHasChanges = False
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes through the 'D' write on the table passed in, without the checks SalvaTestPac runs.
    ''' </summary>
    Public Overridable Function CancellaPac(ByRef dttTestPac As DataTable) As Boolean
        Try
            Return oCldPack.ScriviSuTestPac(dttTestPac, "D")
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Central ColumnChanging handler for both tables. The order of steps matters: a weight refresh
    ''' for mp_codart, a skip for unchanged values, key assignment for a new row, the base cell
    ''' check, and finally dispatch to BeforeColUpdate_&lt;column&gt;. Writes to other columns of
    ''' e.Row made here or in the per-column methods raise their own change events, so derived
    ''' values cascade; for example, mp_colli sets mp_quant, whose handler then sets mp_peso and
    ''' mp_pesonetto.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""
        Dim dtbArticoli As New DataTable
        Try
            ' Weights are recomputed from the proposed article and the current mp_quant before the
            ' equality test, so this happens even when the same code is typed again.
            If e.Column.ColumnName = "mp_codart" Then
                oCldPack.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", "", dtbArticoli, "", "", "")
                If dtbArticoli.Rows.Count > 0 Then
                    e.Row.Item("mp_pesonetto") = NTSCDec(dtbArticoli.Rows(0).Item("ar_pesonet")) * NTSCDec(e.Row.Item("mp_quant"))
                    e.Row.Item("mp_peso") = NTSCDec(dtbArticoli.Rows(0).Item("ar_pesolor")) * NTSCDec(e.Row.Item("mp_quant"))
                End If
            End If
            ' An unchanged value records 'COLUMN;' in strPrevCelValue and stops here.
            ' AfterColUpdate finds that token for the same column, removes it and skips its own
            ' work, so no change flag, grid event or After method follows.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString()) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper() & ";"
                Exit Sub
            End If
            ' A change to any mp_ column other than mp_riga, on a row whose mp_riga is still 0, is
            ' taken as the first edit of a new row; the row gets its keys from OnAddNewRow before
            ' the value is stored.
            If e.Column.ColumnName <> "mp_riga" And e.Column.ColumnName.Substring(0, 2).ToLower() = "mp" Then
                If NTSCDec(e.Row.Item("mp_riga")) = 0 Then
                    Call OnAddNewRow(sender, e)
                End If
            End If
            ' A False from the base CheckCellaShort is turned into an exception carrying its
            ' message, which the catch below then reports.
            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(strErrore)
            End If
            ' Dispatch by name: column mp_quant looks up a method called BeforeColUpdate_mp_quant.
            ' Type.GetMethod(String) is case-sensitive and finds only public methods, so handlers
            ' must be Public, named with the lower-case column name, and not overloaded, since an
            ' overload makes the lookup ambiguous and throws. Me.GetType is the runtime type, so
            ' overrides in subclasses are found the same way.
            Dim strHandler As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As System.Reflection.MemberInfo = Me.GetType.GetMethod(strHandler)
            If Not mi Is Nothing Then
                DirectCast(mi, System.Reflection.MethodInfo).Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates and normalises a typed article code, then fills the row from the article:
    ''' descriptions, notes, units, weights and, in mode "-1", measures. A rejected code is undone
    ''' by setting ProposedValue back to the current cell value, so the change is stored as a no-op.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbArticoli As New DataTable
        Dim dtrArti As DataRow
        Dim dtbArticoliLin As New DataTable
        Dim bOk As Boolean = True
        Try
            ' For example, ' ab1 ' becomes 'AB1' before the lookup, and the normalised text is
            ' what gets stored.
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.ProposedValue).ToUpper.Trim Then
                e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper.Trim
            End If
            ' A blank code fails this test as well and gets the 'not found' message in the Else
            ' branch.
            If NTSCStr(e.ProposedValue).Trim <> "" And oCldPack.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "ARTICO", "S", "", dtbArticoli, "", "", "") Then
                ' Size-and-colour articles are refused unless bInDividi is set.
                If NTSCInt(dtbArticoli.Rows(0).Item("ar_codtagl")) <> 0 Then
                    If Not bInDividi Then
                        e.ProposedValue = e.Row(e.Column.ColumnName)
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130409190504038290, "Articolo taglia e colori non inseribile manualmente.")))
                        Exit Sub
                    End If
                End If

                ' Notes are copied only for articles whose ar_pesoca is 0; otherwise mp_note keeps
                ' its value.
                bOk = (NTSCDec(dtbArticoli.Rows(0).Item("ar_pesoca")) = 0)
                dtrArti = dtbArticoli.Rows(0)
                ' With nTabling 0 the article's own texts are used; otherwise the language row is
                ' tried, and the article texts serve as fallback when it is missing.
                If nTabling = 0 Then
                    e.Row.Item("mp_descr") = dtrArti.Item("ar_descr")
                    If bOk Then
                        e.Row.Item("mp_note") = dtrArti.Item("ar_note")
                    End If
                    e.Row.Item("mp_desint") = dtrArti.Item("ar_desint")
                Else
                    oCldPack.ArticoloInLingua(strDittaCorrente, NTSCStr(e.ProposedValue), nTabling, dtbArticoliLin)
                    If dtbArticoliLin.Rows.Count > 0 Then
                        e.Row.Item("mp_descr") = dtbArticoliLin.Rows(0).Item("ax_descr")
                        If bOk Then
                            e.Row.Item("mp_note") = dtbArticoliLin.Rows(0).Item("ax_note")
                        End If
                        e.Row.Item("mp_desint") = dtbArticoliLin.Rows(0).Item("ax_desint")
                    Else
                        e.Row.Item("mp_descr") = dtrArti.Item("ar_descr")
                        If bOk Then
                            e.Row.Item("mp_note") = dtrArti.Item("ar_note")
                        End If
                        e.Row.Item("mp_desint") = dtrArti.Item("ar_desint")
                    End If
                End If
                ' Both unit columns take ar_unmis. The weights use the row's current mp_quant; for
                ' example, ar_pesonet 0.5 and mp_quant 12 give mp_pesonetto 6. Writing mp_unmis
                ' also runs BeforeColUpdate_mp_unmis, which may recompute mp_quant.
                e.Row.Item("mp_ump") = dtrArti.Item("ar_unmis")
                e.Row.Item("mp_unmis") = dtrArti.Item("ar_unmis")
                e.Row.Item("mp_pesonetto") = NTSCDec(dtrArti.Item("ar_pesonet")) * NTSCDec(e.Row.Item("mp_quant"))
                e.Row.Item("mp_peso") = NTSCDec(dtrArti.Item("ar_pesolor")) * NTSCDec(e.Row.Item("mp_quant"))
                If strTipoRilevaMisure = "-1" Then
                    e.Row.Item("mp_misura1") = dtrArti.Item("ar_misura1")
                    e.Row.Item("mp_misura2") = dtrArti.Item("ar_misura2")
                    e.Row.Item("mp_misura3") = dtrArti.Item("ar_misura3")
                End If
                dtrArti = Nothing
            Else
                ' Unknown or blank code: the cell keeps its previous value and a message is shown.
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128707830558558902, "Codice articolo inesistente.")))
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes mp_quant from the proposed number of packages, following the lNoModifQuantSuColli
    ''' rule. For codes 'M' and 'D' the package count becomes the quantity unconverted; other
    ''' articles go through ConvQuantUMP with the row's unit and three measures, and a failed
    ''' conversion sets 0. Setting mp_quant cascades into BeforeColUpdate_mp_quant, which refreshes
    ''' the weights.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_colli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dblQuant As Decimal = 0
        Dim bErrore As Boolean = False
        Dim strErr As String = ""
        Try
            ' Example: with lNoModifQuantSuColli -1 and mp_quant 5 the quantity stays 5; with
            ' mp_quant 0 it is computed.
            If lNoModifQuantSuColli = 0 OrElse (lNoModifQuantSuColli = -1 AndAlso NTSCDec(e.Row.Item("mp_quant")) = 0) Then
                If NTSCStr(e.Row.Item("mp_codart")) = "M" Or NTSCStr(e.Row.Item("mp_codart")) = "D" Then
                    e.Row.Item("mp_quant") = e.ProposedValue
                Else
                    If DirectCast(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.Row.Item("mp_unmis")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("mp_misura1")), NTSCDec(e.Row.Item("mp_misura2")), NTSCDec(e.Row.Item("mp_misura3")), dblQuant, bErrore, strErr, -1, ".", ".", -1D, ".", -1D, ".", ".") Then
                        e.Row.Item("mp_quant") = dblQuant
                    Else
                        e.Row.Item("mp_quant") = 0
                    End If
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' An empty package number is stored as a single space, the same blank that InserisciDaPack
    ''' writes to mp_numpack.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_numpack(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = " "
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The weights follow the proposed quantity: ar_pesolor 2.5 and quantity 4 give mp_peso 10. If
    ''' the article is not found, the weights keep their values.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_quant(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbArticoli As New DataTable
        Dim strErrore As String = ""
        Try
            If oCldPack.ValCodiceDb(NTSCStr(e.Row.Item("mp_codart")), strDittaCorrente, "ARTICO", "S", strErrore, dtbArticoli, "", "", "") Then
                If dtbArticoli.Rows.Count <> 0 Then
                    e.Row.Item("mp_pesonetto") = NTSCDec(e.ProposedValue) * NTSCDec(dtbArticoli.Rows(0).Item("ar_pesonet"))
                    e.Row.Item("mp_peso") = NTSCDec(e.ProposedValue) * NTSCDec(dtbArticoli.Rows(0).Item("ar_pesolor"))
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' When the unit changes, recomputes mp_quant from the proposed unit and the current mp_colli,
    ''' under the same lNoModifQuantSuColli rule as mp_colli. Rows without an article are left
    ''' alone. For 'D' and 'M' the package count becomes the quantity and mp_unmis is copied into
    ''' mp_ump.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_unmis(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dblQuant As Decimal = 0
        Dim bErrore As Boolean = False
        Dim strErr As String = ""
        Try
            If CLN__STD.NTSCStr(e.Row("mp_codart")) <> "" Then
                If lNoModifQuantSuColli = 0 OrElse (lNoModifQuantSuColli = -1 AndAlso NTSCDec(e.Row.Item("mp_quant")) = 0) Then
                    If NTSCStr(e.Row.Item("mp_codart")) = "D" Or NTSCStr(e.Row.Item("mp_codart")) = "M" Then
                        e.Row.Item("mp_quant") = e.Row.Item("mp_colli")
                        e.Row.Item("mp_ump") = e.Row.Item("mp_unmis")
                    Else
                        If DirectCast(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.ProposedValue), NTSCDec(e.Row.Item("mp_colli")), NTSCDec(e.Row.Item("mp_misura1")), NTSCDec(e.Row.Item("mp_misura2")), NTSCDec(e.Row.Item("mp_misura3")), dblQuant, bErrore, strErr, -1, ".", ".", -1D, ".", -1D, ".", ".") Then
                            e.Row.Item("mp_quant") = dblQuant
                        Else
                            e.Row.Item("mp_quant") = 0
                        End If
                    End If
                Else
                    ' With the quantity locked, 'D' and 'M' rows still copy mp_unmis into mp_ump.
                    If NTSCStr(e.Row.Item("mp_codart")) = "D" Or NTSCStr(e.Row.Item("mp_codart")) = "M" Then
                        e.Row.Item("mp_ump") = e.Row.Item("mp_unmis")
                    End If
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the quantity when the first measure changes. The proposed value takes that
    ''' measure's place in the ConvQuantUMP call, and the other two measures are passed as stored.
    ''' 'D' and 'M' rows are skipped, and a False from the conversion sets mp_quant to 0.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_misura1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dblQuant As Decimal = 0
        Dim bErrore As Boolean = False
        Dim strErr As String = ""
        Try
            If NTSCStr(e.Row.Item("mp_codart")) <> "D" And NTSCStr(e.Row.Item("mp_codart")) <> "M" Then
                If DirectCast(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.Row.Item("mp_unmis")), NTSCDec(e.Row.Item("mp_colli")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("mp_misura2")), NTSCDec(e.Row.Item("mp_misura3")), dblQuant, bErrore, strErr, -1, ".", ".", -1D, ".", -1D, ".", ".") Then
                    If bErrore Then
                        e.Row.Item("mp_quant") = dblQuant
                    End If
                Else
                    e.Row.Item("mp_quant") = 0
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as BeforeColUpdate_mp_misura1, with the proposed value passed in the second measure
    ''' position.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_misura2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dblQuant As Decimal = 0
        Dim bErrore As Boolean = False
        Dim strErr As String = ""
        Try
            If NTSCStr(e.Row.Item("mp_codart")) <> "D" And NTSCStr(e.Row.Item("mp_codart")) <> "M" Then
                If DirectCast(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.Row.Item("mp_unmis")), NTSCDec(e.Row.Item("mp_colli")), NTSCDec(e.Row.Item("mp_misura1")), NTSCDec(e.ProposedValue), NTSCDec(e.Row.Item("mp_misura3")), dblQuant, bErrore, strErr, -1, ".", ".", -1D, ".", -1D, ".", ".") Then
                    If bErrore Then
                        e.Row.Item("mp_quant") = dblQuant
                    End If
                Else
                    e.Row.Item("mp_quant") = 0
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as BeforeColUpdate_mp_misura1, with the proposed value passed in the third measure
    ''' position.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_misura3(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dblQuant As Decimal = 0
        Dim bErrore As Boolean = False
        Dim strErr As String = ""
        Try
            If NTSCStr(e.Row.Item("mp_codart")) <> "D" And NTSCStr(e.Row.Item("mp_codart")) <> "M" Then
                If DirectCast(oCleComm, CLELBMENU).ConvQuantUMP(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.Row.Item("mp_unmis")), NTSCDec(e.Row.Item("mp_colli")), NTSCDec(e.Row.Item("mp_misura1")), NTSCDec(e.Row.Item("mp_misura2")), NTSCDec(e.ProposedValue), dblQuant, bErrore, strErr, -1, ".", ".", -1D, ".", -1D, ".", ".") Then
                    If bErrore Then
                        e.Row.Item("mp_quant") = dblQuant
                    End If
                Else
                    e.Row.Item("mp_quant") = 0
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Accepts a barcode only for the row's article. The article must be set, the code is
    ''' upper-cased, and LeggiBarcode must find a row for that article and code. Otherwise the
    ''' previous value is restored: with a message when the lookup ran but found nothing, and
    ''' silently when the lookup itself returned False.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_mp_code(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dtbDati As New DataTable
        Try
            If NTSCStr(e.Row.Item("mp_codart")) = "" Then
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128709536952399619, "Inserire l'articolo prima di indicare il codice a barre relativo.")))
                Exit Sub
            End If
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.ProposedValue).ToUpper Then
                e.ProposedValue = NTSCStr(e.ProposedValue).ToUpper
            End If
            ' Catches an article made only of spaces, which passes the test above; the current
            ' value is restored as well.
            If NTSCStr(e.Row.Item("mp_codart")).Trim = "" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435287335583155, "Inserire l'articolo prima di indicare il codice a barre relativo.")))
                Exit Sub
            End If
            If oCldPack.LeggiBarcode(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCStr(e.ProposedValue), dtbDati) Then
                If dtbDati.Rows.Count = 0 Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128709547206068640, "Codice a barre non valido per l'articolo '|" & NTSCStr(e.Row.Item("mp_codart")) & "|'.")))
                End If
            Else
                e.ProposedValue = e.Row(e.Column.ColumnName)
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Validates the lot text before AfterColUpdate_xx_lottox turns it into a lot number; an
    ''' article must be set first.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_xx_lottox(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCStr(e.Row.Item("mp_codart")).Trim = "" Then
                e.ProposedValue = ""
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129513889258401769, "Prima di indicare il lotto inserire il cod. articolo")))
                Exit Sub
            End If
            ' Text made only of spaces becomes empty and is stored as such.
            If NTSCStr(e.ProposedValue).Trim = "" And NTSCStr(e.ProposedValue) <> NTSCStr(e.ProposedValue).Trim Then
                e.ProposedValue = ""
                Exit Sub
            End If
            ' With bLottoNew False, a non-blank lot must be numeric and is padded to nine digits:
            ' '42' becomes '000000042', while '0' pads to all zeros, converts back to 0 and is
            ' stored as empty.
            If Not bLottoNew And NTSCStr(e.ProposedValue) <> "" Then
                If NTSCStr(e.ProposedValue) <> "" Then
                    If Not IsNumeric(e.ProposedValue) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129513977264885199, "Il codice lotto deve essere un numero compreso tra 0 e 999999999")))
                        e.ProposedValue = ""
                        Exit Sub
                    End If
                End If
                e.ProposedValue = NTSCInt(e.ProposedValue).ToString("000000000")
                If NTSCInt(e.ProposedValue) = 0 Then
                    e.ProposedValue = ""
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gives a row typed into the grid its keys: mp_riga one step above the highest existing
    ''' number, the firm, the header keys cached by ApriPac, no expiry date and xx_selez 'N'. It
    ''' does nothing during Dividi insertions, whose rows already carry their keys.
    ''' </summary>
    Public Overridable Sub OnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim lIndice As Decimal = 1
        Dim lRighe() As DataRow = Nothing
        Try
            If bInDuplica Then
                Exit Sub
            End If
            ' Row numbers are decimals: with rows 1, 2 and 2.5 and a step of 1, the new row gets
            ' 3.5; on an empty table it gets 1. If the row being edited is already in the table,
            ' its mp_riga of 0 sorts last and does not affect the maximum.
            lRighe = dsShared.Tables("MOVPAC").Select("", "mp_riga DESC")
            If lRighe.Length > 0 Then
                lIndice = NTSCDec(lRighe(0).Item("mp_riga")) + Me.lIncremContatoreRiga
            End If
            ' These writes happen inside ColumnChanging and raise their own change events. mp_riga
            ' is set first, so the nested calls find a non-zero mp_riga and do not call
            ' OnAddNewRow again (unless the highest number and the step are both 0).
            e.Row.Item("mp_riga") = lIndice
            e.Row.Item("codditt") = strDittaCorrente
            e.Row.Item("mp_mmanno") = nTp_mmanno
            ' An empty series is stored as a single space.
            e.Row.Item("mp_mmserie") = IIf(strTp_mmserie = "", " ", strTp_mmserie)
            e.Row.Item("mp_mmnumdoc") = lTp_mmnumdoc
            e.Row.Item("mp_mmtipork") = strTp_mmtipork
            e.Row.Item("mp_anno") = lAnnoPack
            e.Row.Item("mp_numdoc") = lNumPack
            e.Row.Item("mp_serie") = strSeriePack
            e.Row.Item("mp_datscad") = System.DBNull.Value
            e.Row.Item("xx_selez") = "N"
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ColumnChanged counterpart of BeforeColUpdate. It consumes a skip token left there; otherwise
    ''' it marks the document changed, raises GRIAGG with 'table§column' for the grid, ends the row
    ''' edit and dispatches to AfterColUpdate_&lt;column&gt; using the same public-method lookup.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strHandler As String
        Try
            ' Only one occurrence is removed: with 'MP_QUANT;MP_COLLI;' and a change on mp_quant,
            ' nine characters at index 0 are cut, leaving 'MP_COLLI;'.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            bHasChanges = True
            ' Evento custom per abilitazione gestione griglie automatica
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            e.Row.EndEdit()
            strHandler = "AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As System.Reflection.MemberInfo = Me.GetType.GetMethod(strHandler)
            If Not mi Is Nothing Then
                DirectCast(mi, System.Reflection.MethodInfo).Invoke(Me, New Object() {sender, e})
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Turns the lot text into mp_lotto; in ColumnChanged, ProposedValue is the value just stored.
    ''' Empty text gives 0. A lot found in ANALOTTIX for this article gives its alo_lotto. An
    ''' unknown lot is created through CreaAnalottiDaLottox with the header's tp_datdoc. If creation
    ''' fails, the text is cleared, and that write comes back through the handlers, where the empty
    ''' value sets mp_lotto to 0.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_xx_lottox(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim dttLottox As New DataTable
        Dim nLotto As Integer = 0
        Dim strErrore As String = ""
        Try
            If NTSCStr(e.ProposedValue) = "" Then
                e.Row.Item("mp_lotto") = 0
                Exit Try
            End If
            oCldPack.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANALOTTIX", "S", "", dttLottox, NTSCStr(e.Row.Item("mp_codart")), "", "")
            If dttLottox.Rows.Count = 0 Then
                ' A message returned with a successful creation is only shown, and the new lot is
                ' still used.
                If Not DirectCast(oCleComm, CLELBMENU).CreaAnalottiDaLottox(strDittaCorrente, NTSCStr(e.Row.Item("mp_codart")), NTSCDate(dsShared.Tables("TESTPAC").Rows(0).Item("tp_datdoc")).ToShortDateString(), NTSCStr(e.ProposedValue), "", nLotto, strErrore) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129513215192910290, "Codice lotto inesistente") & vbCrLf & strErrore))
                    e.Row.Item("xx_lottox") = ""
                    Exit Try
                End If
                If strErrore <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", strErrore))
                End If
            Else
                nLotto = NTSCInt(dttLottox.Rows(0).Item("alo_lotto"))
            End If
            ' Writing only on a real difference avoids an extra round of change events.
            If NTSCInt(e.Row.Item("mp_lotto")) <> nLotto Then
                e.Row.Item("mp_lotto") = nLotto
            End If
            Exit Try
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' The local table is emptied on every path, including the early exits through Exit
            ' Try.
            dttLottox.Clear()
            'Distruzione oggetto locale
        End Try
    End Sub
    ''' <summary>
    ''' Stamps mp_ultagg with the current time and sets the firm on each added or modified MOVPAC
    ''' row. These writes go through the attached handlers like any other edit.
    ''' </summary>
    Public Overridable Sub AggiornaData()
        Dim lRigheToProcess() As DataRow = Nothing
        Dim i As Integer
        lRigheToProcess = dsShared.Tables("MOVPAC").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Try
            For i = 0 To lRigheToProcess.Length - 1
                lRigheToProcess(i).Item("mp_ultagg") = Now()
                lRigheToProcess(i).Item("codditt") = strDittaCorrente
            Next
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Returns the account's an_descr1 in strDesc. An empty result makes the Rows(0) access throw;
    ''' that is handled below, and the function then returns its default False.
    ''' </summary>
    Public Overridable Function LeggiDescrizioneConto(ByVal lNumConto As Integer, ByRef strDesc As String) As Boolean
        Dim dbtDati As New DataTable

        Try
            oCldPack.LeggiDescrizioneConto(strDittaCorrente, lNumConto, dbtDati)
            strDesc = NTSCStr(dbtDati.Rows(0).Item("an_descr1"))
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends to dttMovPac one row per line of a warehouse document. Row numbers start from 0, or
    ''' from dIndiceMemo when bAggiungiRighe is set, and grow by the lIncremContatoreRiga parameter:
    ''' dIndiceMemo 4, step 1 and three lines give 5, 6 and 7 and leave dIndiceMemo at 7.
    ''' AttribuisciTaglia then replaces dttMovPac with a size-expanded, renumbered copy.
    ''' </summary>
    Public Overridable Function CaricaDaDocu(ByVal strTipork As String, _
                                             ByVal lAnno As Integer, _
                                             ByVal strSerie As String, _
                                             ByVal lNumero As Integer, _
                                             ByVal lOrdinamentoNuoveRighe As Integer, _
                                             ByVal lIncremContatoreRiga As Decimal, _
                                             ByVal bRilevaDaArtico As Boolean, _
                                             ByRef dttDocu As DataTable, _
                                             ByVal lAnnoPack As Integer, _
                                             ByVal strSeriePack As String, _
                                             ByVal lNumPack As Integer, _
                                             ByRef dttMovPac As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Dim dttArti As New DataTable
        Dim i As Integer
        Dim lIndice As Decimal = 0
        Dim k As Integer
        Try
            If bAggiungiRighe Then
                lIndice = dIndiceMemo
            End If
            ' The document header must be found; otherwise the load stops with a message before
            ' any row is added.
            If Not oCldPack.SelezionaDocumento(strDittaCorrente, strTipork, lAnno, strSerie, lNumero, dttDocu) Then
                Return False
            End If
            If dttDocu.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698288498276768, "Documento di magazzino inesistente.")))
                Return False
            End If
            ' Ordering mode 1 makes two passes that fill the same dttTmp, one joined with the
            ' article table and one joined with the order lines; any other value reads the lines
            ' with a single query.
            If lOrdinamentoNuoveRighe = 1 Then
                For k = 1 To 2
                    If k = 1 Then
                        oCldPack.SelezionaMovmagJoinArtico(strDittaCorrente, strTipork, lAnno, strSerie, lNumero, 0, dttTmp)
                    Else
                        oCldPack.SelezionaMovmagJoinMovord(strDittaCorrente, strTipork, lAnno, strSerie, lNumero, 0, dttTmp)
                    End If
                    For i = 0 To dttTmp.Rows.Count - 1
                        lIndice = lIndice + lIncremContatoreRiga
                        ' The article row supplies the weights in InserisciDaDocu, which reads
                        ' dttArti.Rows(0).
                        oCldPack.ValCodiceDb(NTSCStr(dttTmp.Rows(i).Item("mm_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
                        If Not InserisciDaDocu(dttTmp, dttArti, i, lAnnoPack, strSeriePack, lNumPack, lIndice, bRilevaDaArtico, dttMovPac) Then
                            Return False
                        End If
                        dIndiceMemo = lIndice
                    Next
                Next
            Else
                If Not oCldPack.SelezionaMovmag(strDittaCorrente, strTipork, lAnno, strSerie, lNumero, 0, dttTmp) Then
                    Return False
                End If
                For i = 0 To dttTmp.Rows.Count - 1
                    lIndice = lIndice + lIncremContatoreRiga
                    oCldPack.ValCodiceDb(NTSCStr(dttTmp.Rows(i).Item("mm_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
                    If Not InserisciDaDocu(dttTmp, dttArti, i, lAnnoPack, strSeriePack, lNumPack, lIndice, bRilevaDaArtico, dttMovPac) Then
                        Return False
                    End If
                    dIndiceMemo = lIndice
                Next
            End If
            ' Passing True makes AttribuisciTaglia read the mm_quantNN size columns of dttTmp.
            Call AttribuisciTaglia(dttTmp, dttMovPac, True)
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends rows from an order's lines, numbered as in CaricaDaDocu. An article with ar_gestmatr
    ''' 'S' is split into one row per unit, with colli and quantity 1, when bOrdMatrMultiRow is set
    ''' and the line quantity is positive; for example, mo_quant 3 gives three rows. Any other line
    ''' becomes one row with its own colli and quantity.
    ''' </summary>
    Public Overridable Function CaricaDaOrdine(ByVal strTipo As String, _
                                               ByVal lAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal lNumdoc As Integer, _
                                               ByVal bRileva As Boolean, _
                                               ByVal bOrdMatrMultiRow As Boolean, _
                                               ByVal lIncremContatoreRiga As Decimal, _
                                               ByVal lAnnoPack As Integer, _
                                               ByVal strSeriePack As String, _
                                               ByVal lNumPack As Integer, _
                                               ByRef dttMovPac As DataTable, _
                                               ByRef dttOrd As DataTable) As Boolean
        Dim dttTmp As New DataTable
        Dim dttArti As New DataTable
        Dim i As Integer
        Dim j As Integer
        Dim lIndice As Decimal = 0
        Try
            If bAggiungiRighe Then
                lIndice = dIndiceMemo
            End If
            If Not oCldPack.SelezionaOrdine(strDittaCorrente, strTipo, lAnno, strSerie, lNumdoc, dttOrd) Then
                Return False
            End If
            If dttOrd.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698581254343225, "Ordine inesistente.")))
                Return False
            End If
            If Not oCldPack.SelezionaMovord(strDittaCorrente, strTipo, lAnno, strSerie, lNumdoc, 0, dttTmp) Then
                Return False
            End If
            For i = 0 To dttTmp.Rows.Count - 1
                oCldPack.ValCodiceDb(NTSCStr(dttTmp.Rows(i).Item("mo_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
                ' dttArti.Rows(0) is read directly, so each order line's article must be found.
                If NTSCStr(dttArti.Rows(0).Item("ar_gestmatr")) = "S" And bOrdMatrMultiRow And NTSCInt(dttTmp.Rows(i).Item("mo_quant")) > 0 Then
                    For j = 1 To NTSCInt(dttTmp.Rows(i).Item("mo_quant"))
                        lIndice = lIndice + lIncremContatoreRiga
                        If Not InserisciDaOrd(dttTmp, dttArti, i, lAnnoPack, strSeriePack, lNumPack, lIndice, bRileva, dttMovPac, True) Then
                            Return False
                        End If
                        dIndiceMemo = lIndice
                    Next
                Else
                    lIndice = lIndice + lIncremContatoreRiga
                    If Not InserisciDaOrd(dttTmp, dttArti, i, lAnnoPack, strSeriePack, lNumPack, lIndice, bRileva, dttMovPac, False) Then
                        Return False
                    End If
                    dIndiceMemo = lIndice
                End If
            Next
            ' Passing False makes AttribuisciTaglia read the mo_quantNN size columns of dttTmp.
            Call AttribuisciTaglia(dttTmp, dttMovPac, False)
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the lines of another packing list into dttMovpac under the new keys and row numbers.
    ''' bEredita keeps the source package number and description. The copied rows keep mp_tctaglia
    ''' and mp_indtagl from the source, and no size expansion is run here.
    ''' </summary>
    Public Overridable Function CaricaDaPacking(ByVal lAnno As Integer, _
                                                ByVal strSerie As String, _
                                                ByVal lNumdoc As Integer, _
                                                ByVal bEredita As Boolean, _
                                                ByVal lIncremContatoreRiga As Decimal, _
                                                ByVal bRileva As Boolean, _
                                                ByRef dttPack As DataTable, _
                                                ByVal lAnnoPack As Integer, _
                                                ByVal strSeriePack As String, _
                                                ByVal lNumPack As Integer, _
                                                ByRef dttMovpac As DataTable) As Boolean

        Dim dttTmp As New DataTable
        Dim dttArti As New DataTable
        Dim i As Integer
        Dim lIndice As Decimal = 0
        Try
            If bAggiungiRighe Then
                lIndice = dIndiceMemo
            End If
            If Not oCldPack.SelezionaPacking(strDittaCorrente, lAnno, strSerie, lNumdoc, dttPack) Then
                Return False
            End If
            If dttPack.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128698581136632006, "Packing list inesistente.")))
                Return False
            End If
            If Not oCldPack.SelezionaMovpac(strDittaCorrente, lAnno, strSerie, lNumdoc, 0, dttTmp) Then
                Return False
            End If
            For i = 0 To dttTmp.Rows.Count - 1
                lIndice = lIndice + lIncremContatoreRiga
                If Not InserisciDaPack(dttTmp, bEredita, i, lAnnoPack, strSeriePack, lNumPack, lIndice, bRileva, dttMovpac) Then
                    Return False
                End If
                dIndiceMemo = lIndice
            Next
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function


    ''' <summary>
    ''' Lookup in mode 'N' with no result table: the description comes back in strDesc, strCod2 is
    ''' passed as a secondary key, and the result is whatever ValCodiceDb returns.
    ''' </summary>
    Public Overridable Function LeggiDescr(ByVal strCodice As String, _
                                           ByVal strTabella As String, _
                                           ByRef strDesc As String, _
                                           Optional ByVal strCod2 As String = "") As Boolean

        Try
            Return oCldPack.ValCodiceDb(strCodice, strDittaCorrente, strTabella, "N", strDesc, Nothing, strCod2, "", "")
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds a multi-line text for a customer or supplier account and sets nTabling from the
    ''' account's language code. Account 0 returns True and leaves both outputs untouched.
    ''' Sub-accounts (an_tipo 'S') and missing accounts are refused with a message.
    ''' </summary>
    Public Overridable Function ComponiDescrizione(ByVal lConto As Integer, _
                                                   ByRef strDescr As String, _
                                                   ByRef lCodling As Integer) As Boolean
        Dim dtbDati As New Data.DataTable
        Dim dtrDati As DataRow

        Try
            If lConto = 0 Then
                Return True
            End If
            If Not oCldPack.LeggiDatiConto(strDittaCorrente, lConto, dtbDati) Then
                Return False
            End If
            If dtbDati.Rows.Count > 0 Then
                dtrDati = dtbDati.Rows(0)
                If NTSCStr(dtrDati.Item("an_tipo")) = "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699177178907058, "Il codice inserito appartiene ai sottoconti, impossibile continuare.")))
                    Return False
                End If
                ' Layout: a leading space and descr1; then descr2, the address and the postal
                ' code, each on a new line with a leading space; the city after two spaces on the
                ' postal code's line; and the province in parentheses. With only descr1 'A',
                ' postal code '1', city 'B' and province 'C', the result is ' A', a line break,
                ' then ' 1  B  (C)'.
                strDescr = " "
                If NTSCStr(dtrDati.Item("an_descr1")) <> "" Then
                    strDescr = strDescr & NTSCStr(dtrDati.Item("an_descr1"))
                End If
                If NTSCStr(dtrDati.Item("an_descr2")) <> "" Then
                    strDescr = strDescr & vbCrLf & " " & NTSCStr(dtrDati.Item("an_descr2"))
                End If
                If NTSCStr(dtrDati.Item("an_indir")) <> "" Then
                    strDescr = strDescr & vbCrLf & " " & NTSCStr(dtrDati.Item("an_indir"))
                End If
                If NTSCStr(dtrDati.Item("an_cap")) <> "" Then
                    strDescr = strDescr & vbCrLf & " " & NTSCStr(dtrDati.Item("an_cap"))
                End If
                If NTSCStr(dtrDati.Item("an_citta")) <> "" Then
                    strDescr = strDescr & "  " & NTSCStr(dtrDati.Item("an_citta"))
                End If
                If NTSCStr(dtrDati.Item("an_prov")) <> "" Then
                    strDescr = strDescr & "  (" & NTSCStr(dtrDati.Item("an_prov")) & ")"
                End If
                ' nTabling sets the description language used by BeforeColUpdate_mp_codart.
                lCodling = NTSCInt(dtrDati.Item("an_codling"))
                nTabling = lCodling
                dtrDati = Nothing
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699177178907059, "Il codice del Cliente o Fornitore inserito non è valido.")))
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Adds one MOVPAC row from line i of a document read. A line with a blank mma_rigaa is copied
    ''' from its mm_ fields. Otherwise colli, quantity, weights, notes and serial come from the mma_
    ''' detail, and mp_unmis takes mm_ump. In both cases the weights are the article's unit weight
    ''' times the chosen quantity, and strTipoRilevaMisure decides the measures.
    ''' </summary>
    Public Overridable Function InserisciDaDocu(ByVal dttTmp As DataTable, _
                                                ByVal dttArti As DataTable, _
                                                ByVal i As Integer, _
                                                ByVal lAnno As Integer, _
                                                ByVal strSerie As String, _
                                                ByVal lNumdoc As Integer, _
                                                ByVal lIndice As Decimal, _
                                                ByVal bRilevaDaArtico As Boolean, _
                                                ByRef dttMovPac As DataTable) As Boolean

        Dim dtrMovpac As DataRow
        Try

            ' Rows.Add with no values appends a row with column defaults; it is then reached as
            ' the last row and filled by the lines below.
            dttMovPac.Rows.Add()
            dtrMovpac = dttMovPac.Rows(dttMovPac.Rows.Count - 1)
            If dttTmp.Rows(i).Item("mma_rigaa").ToString.Trim = "" Then
                dtrMovpac.Item("codditt") = strDittaCorrente
                dtrMovpac.Item("mp_anno") = lAnno
                dtrMovpac.Item("mp_serie") = strSerie
                dtrMovpac.Item("mp_numdoc") = lNumdoc
                dtrMovpac.Item("mp_riga") = lIndice
                dtrMovpac.Item("mp_mmtipork") = dttTmp.Rows(i).Item("mm_tipork")
                dtrMovpac.Item("mp_mmanno") = dttTmp.Rows(i).Item("mm_anno")
                dtrMovpac.Item("mp_mmserie") = dttTmp.Rows(i).Item("mm_serie")
                dtrMovpac.Item("mp_mmnumdoc") = dttTmp.Rows(i).Item("mm_numdoc")
                dtrMovpac.Item("mp_mmriga") = dttTmp.Rows(i).Item("mm_riga")
                dtrMovpac.Item("mp_codart") = dttTmp.Rows(i).Item("mm_codart")
                dtrMovpac.Item("mp_unmis") = dttTmp.Rows(i).Item("mm_unmis")
                dtrMovpac.Item("mp_descr") = dttTmp.Rows(i).Item("mm_descr")
                dtrMovpac.Item("mp_colli") = dttTmp.Rows(i).Item("mm_colli")
                dtrMovpac.Item("mp_quant") = dttTmp.Rows(i).Item("mm_quant")
                dtrMovpac.Item("mp_peso") = NTSCDec(dttArti.Rows(0).Item("ar_pesolor")) * NTSCDec(dttTmp.Rows(i).Item("mm_quant"))
                dtrMovpac.Item("mp_pesonetto") = NTSCDec(dttArti.Rows(0).Item("ar_pesonet")) * NTSCDec(dttTmp.Rows(i).Item("mm_quant"))
                dtrMovpac.Item("mp_note") = dttTmp.Rows(i).Item("mm_note")
                dtrMovpac.Item("mp_desint") = dttTmp.Rows(i).Item("mm_desint")
                dtrMovpac.Item("mp_ump") = dttTmp.Rows(i).Item("mm_ump")
                dtrMovpac.Item("mp_matric") = " "
                dtrMovpac.Item("mp_lotto") = dttTmp.Rows(i).Item("mm_lotto")
                dtrMovpac.Item("xx_lottox") = dttTmp.Rows(i).Item("xx_lottox")
                Call RilevaMisureVolume(dttMovPac.Rows(dttMovPac.Rows.Count - 1), dttArti.Rows(0), dttTmp.Rows(i), "mm_", strTipoRilevaMisure)
                dtrMovpac.Item("mp_code") = " "
            Else
                dtrMovpac.Item("codditt") = strDittaCorrente
                dtrMovpac.Item("mp_anno") = lAnno
                dtrMovpac.Item("mp_serie") = strSerie
                dtrMovpac.Item("mp_numdoc") = lNumdoc
                dtrMovpac.Item("mp_riga") = lIndice
                dtrMovpac.Item("mp_mmtipork") = dttTmp.Rows(i).Item("mm_tipork")
                dtrMovpac.Item("mp_mmanno") = dttTmp.Rows(i).Item("mm_anno")
                dtrMovpac.Item("mp_mmserie") = dttTmp.Rows(i).Item("mm_serie")
                dtrMovpac.Item("mp_mmnumdoc") = dttTmp.Rows(i).Item("mm_numdoc")
                dtrMovpac.Item("mp_mmriga") = dttTmp.Rows(i).Item("mm_riga")
                dtrMovpac.Item("mp_codart") = dttTmp.Rows(i).Item("mm_codart")
                dtrMovpac.Item("mp_unmis") = dttTmp.Rows(i).Item("mm_ump")
                dtrMovpac.Item("mp_descr") = dttTmp.Rows(i).Item("mm_descr")
                dtrMovpac.Item("mp_colli") = dttTmp.Rows(i).Item("mma_quant")
                dtrMovpac.Item("mp_quant") = dttTmp.Rows(i).Item("mma_quant")
                dtrMovpac.Item("mp_peso") = NTSCDec(dttArti.Rows(0).Item("ar_pesolor")) * NTSCDec(dttTmp.Rows(i).Item("mma_quant"))
                dtrMovpac.Item("mp_pesonetto") = NTSCDec(dttArti.Rows(0).Item("ar_pesonet")) * NTSCDec(dttTmp.Rows(i).Item("mma_quant"))
                dtrMovpac.Item("mp_note") = dttTmp.Rows(i).Item("mma_note")
                dtrMovpac.Item("mp_desint") = dttTmp.Rows(i).Item("mm_desint")
                dtrMovpac.Item("mp_ump") = dttTmp.Rows(i).Item("mm_ump")
                dtrMovpac.Item("mp_matric") = dttTmp.Rows(i).Item("mma_matric")
                dtrMovpac.Item("mp_lotto") = dttTmp.Rows(i).Item("mm_lotto")
                Call RilevaMisureVolume(dttMovPac.Rows(dttMovPac.Rows.Count - 1), dttArti.Rows(0), dttTmp.Rows(i), "mm_", strTipoRilevaMisure)
                dtrMovpac.Item("mp_code") = " "
            End If
            dtrMovpac = Nothing
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    Public Overridable Function InserisciDaOrd(ByVal dttTmp As DataTable, _
                                               ByVal dttArti As DataTable, _
                                               ByVal i As Integer, _
                                               ByVal lAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal lNumdoc As Integer, _
                                               ByVal lIndice As Decimal, _
                                               ByVal bRileva As Boolean, _
                                               ByRef dttMovPac As DataTable) As Boolean
        Try
            ' Passes bColliQuant1 as False, so the row copies the line's own colli and quantity.
            Return InserisciDaOrd(dttTmp, dttArti, i, lAnno, strSerie, lNumdoc, lIndice, bRileva, dttMovPac, False)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Adds one MOVPAC row from order line i. With bColliQuant1 set, colli and quantity are 1. The
    ''' weights are computed from mp_quant after it is set, so they come to one unit's weight in
    ''' that case.
    ''' </summary>
    Public Overridable Function InserisciDaOrd(ByVal dttTmp As DataTable, _
                                               ByVal dttArti As DataTable, _
                                               ByVal i As Integer, _
                                               ByVal lAnno As Integer, _
                                               ByVal strSerie As String, _
                                               ByVal lNumdoc As Integer, _
                                               ByVal lIndice As Decimal, _
                                               ByVal bRileva As Boolean, _
                                               ByRef dttMovPac As DataTable, _
                                               ByVal bColliQuant1 As Boolean) As Boolean

        Dim dtrMovpac As DataRow
        Try

            Dim oRetObj As Object = Nothing
            Dim oParList As ArrayList = New ArrayList(New Object() {dttTmp, dttArti, i, lAnno, strSerie, lNumdoc, lIndice, bRileva, dttMovPac, bColliQuant1})
            ' A custom class can take over the call. When CheckInvokeCustomFunction reports that
            ' it handled it, dttMovPac is read back from position 8 of the argument list, which
            ' matches its place in the signature, and the custom result is returned.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, oParList, oRetObj) Then
                dttMovPac = CType(oParList(8), DataTable)
                Return CType(oRetObj, Boolean)
            Else

                dttMovPac.Rows.Add()
                dtrMovpac = dttMovPac.Rows(dttMovPac.Rows.Count - 1)
                dtrMovpac.Item("codditt") = strDittaCorrente
                dtrMovpac.Item("mp_anno") = lAnno
                dtrMovpac.Item("mp_serie") = strSerie
                dtrMovpac.Item("mp_numdoc") = lNumdoc
                dtrMovpac.Item("mp_riga") = lIndice
                dtrMovpac.Item("mp_mmtipork") = dttTmp.Rows(i).Item("mo_tipork")
                dtrMovpac.Item("mp_mmanno") = dttTmp.Rows(i).Item("mo_anno")
                dtrMovpac.Item("mp_mmserie") = dttTmp.Rows(i).Item("mo_serie")
                dtrMovpac.Item("mp_mmnumdoc") = dttTmp.Rows(i).Item("mo_numord")
                dtrMovpac.Item("mp_mmriga") = dttTmp.Rows(i).Item("mo_riga")
                dtrMovpac.Item("mp_codart") = dttTmp.Rows(i).Item("mo_codart")
                dtrMovpac.Item("mp_unmis") = dttTmp.Rows(i).Item("mo_unmis")
                dtrMovpac.Item("mp_descr") = dttTmp.Rows(i).Item("mo_descr")
                dtrMovpac.Item("mp_colli") = IIf(Not bColliQuant1, dttTmp.Rows(i).Item("mo_colli"), 1)
                dtrMovpac.Item("mp_quant") = IIf(Not bColliQuant1, dttTmp.Rows(i).Item("mo_quant"), 1)
                dtrMovpac.Item("mp_peso") = NTSCDec(dttArti.Rows(0).Item("ar_pesolor")) * NTSCDec(dtrMovpac.Item("mp_quant"))
                dtrMovpac.Item("mp_pesonetto") = NTSCDec(dttArti.Rows(0).Item("ar_pesonet")) * NTSCDec(dtrMovpac.Item("mp_quant"))
                dtrMovpac.Item("mp_note") = dttTmp.Rows(i).Item("mo_note")
                dtrMovpac.Item("mp_desint") = dttTmp.Rows(i).Item("mo_desint")
                dtrMovpac.Item("mp_ump") = dttTmp.Rows(i).Item("mo_ump")
                dtrMovpac.Item("mp_matric") = " "
                dtrMovpac.Item("mp_lotto") = dttTmp.Rows(i).Item("mo_lotto")
                dtrMovpac.Item("xx_lottox") = dttTmp.Rows(i).Item("xx_lottox")
                Call RilevaMisureVolume(dttMovPac.Rows(dttMovPac.Rows.Count - 1), dttArti.Rows(0), dttTmp.Rows(i), "mo_", strTipoRilevaMisure)
                dtrMovpac.Item("mp_code") = " "
                dtrMovpac = Nothing
                Return True
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies row i of another packing list under the new keys and row number. The weights are
    ''' copied as stored, not recomputed. The article is looked up only for the measures, and
    ''' dttArti.Rows(0) requires it to exist. Without bEredita, the package number and description
    ''' become a single space.
    ''' </summary>
    Public Overridable Function InserisciDaPack(ByVal dttPack As DataTable, _
                                                ByVal bEredita As Boolean, _
                                                ByVal i As Integer, _
                                                ByVal lAnno As Integer, _
                                                ByVal strSerie As String, _
                                                ByVal lNumdoc As Integer, _
                                                ByVal lIndice As Decimal, _
                                                ByVal bRileva As Boolean, _
                                                ByRef dttMovPac As DataTable) As Boolean

        Dim dtrMovpac As DataRow
        Dim dttArti As New DataTable
        Try

            dttMovPac.Rows.Add()
            dtrMovpac = dttMovPac.Rows(dttMovPac.Rows.Count - 1)
            dtrMovpac.Item("codditt") = strDittaCorrente
            dtrMovpac.Item("mp_anno") = lAnno
            dtrMovpac.Item("mp_serie") = strSerie
            dtrMovpac.Item("mp_numdoc") = lNumdoc
            dtrMovpac.Item("mp_riga") = lIndice
            dtrMovpac.Item("mp_mmtipork") = dttPack.Rows(i).Item("mp_mmtipork")
            dtrMovpac.Item("mp_mmanno") = dttPack.Rows(i).Item("mp_mmanno")
            dtrMovpac.Item("mp_mmserie") = dttPack.Rows(i).Item("mp_mmserie")
            dtrMovpac.Item("mp_mmnumdoc") = dttPack.Rows(i).Item("mp_mmnumdoc")
            dtrMovpac.Item("mp_mmriga") = dttPack.Rows(i).Item("mp_mmriga")
            dtrMovpac.Item("mp_codart") = dttPack.Rows(i).Item("mp_codart")
            dtrMovpac.Item("mp_unmis") = dttPack.Rows(i).Item("mp_unmis")
            dtrMovpac.Item("mp_descr") = dttPack.Rows(i).Item("mp_descr")
            dtrMovpac.Item("mp_colli") = dttPack.Rows(i).Item("mp_colli")
            dtrMovpac.Item("mp_quant") = dttPack.Rows(i).Item("mp_quant")
            dtrMovpac.Item("mp_peso") = NTSCDec(dttPack.Rows(i).Item("mp_peso"))
            dtrMovpac.Item("mp_pesonetto") = NTSCDec(dttPack.Rows(i).Item("mp_pesonetto"))
            dtrMovpac.Item("mp_note") = dttPack.Rows(i).Item("mp_note")
            dtrMovpac.Item("mp_desint") = dttPack.Rows(i).Item("mp_desint")
            dtrMovpac.Item("mp_ump") = dttPack.Rows(i).Item("mp_ump")
            dtrMovpac.Item("mp_matric") = dttPack.Rows(i).Item("mp_matric")
            dtrMovpac.Item("mp_lotto") = dttPack.Rows(i).Item("mp_lotto")
            dtrMovpac.Item("xx_lottox") = dttPack.Rows(i).Item("xx_lottox")
            oCldPack.ValCodiceDb(NTSCStr(dttPack.Rows(i).Item("mp_codart")), strDittaCorrente, "ARTICO", "S", "", dttArti, "", "", "")
            Call RilevaMisureVolume(dttMovPac.Rows(dttMovPac.Rows.Count - 1), dttArti.Rows(0), dttPack.Rows(i), "mp_", strTipoRilevaMisure)
            dtrMovpac.Item("mp_code") = dttPack.Rows(i).Item("mp_code")
            dtrMovpac.Item("mp_datscad") = dttPack.Rows(i).Item("mp_datscad")
            If bEredita Then
                dtrMovpac.Item("mp_numpack") = dttPack.Rows(i).Item("mp_numpack")
                dtrMovpac.Item("mp_despack") = dttPack.Rows(i).Item("mp_despack")
            Else
                dtrMovpac.Item("mp_numpack") = " "
                dtrMovpac.Item("mp_despack") = " "
            End If
            dtrMovpac.Item("mp_tctaglia") = dttPack.Rows(i).Item("mp_tctaglia")
            dtrMovpac.Item("mp_indtagl") = dttPack.Rows(i).Item("mp_indtagl")
            dtrMovpac = Nothing
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the three measures and mp_volume of a new row according to strTipoRileva: '-1' takes
    ''' the article's measures and volume; '1' takes the source line's measures, read with strPrefix
    ''' (e.g. 'mo_' reads mo_misura1), and volume 0; '2' sets everything to zero; anything else sets
    ''' the measures to 1 and the volume to 0.
    ''' </summary>
    Public Overridable Sub RilevaMisureVolume(ByVal dtrRow As DataRow, ByVal dtrArti As DataRow, ByVal dtrDoc As DataRow, ByVal strPrefix As String, ByVal strTipoRileva As String)

        Try
            With dtrRow
                Select Case strTipoRileva
                    Case "-1"
                        .Item("mp_misura1") = dtrArti.Item("ar_misura1")
                        .Item("mp_misura2") = dtrArti.Item("ar_misura2")
                        .Item("mp_misura3") = dtrArti.Item("ar_misura3")
                        .Item("mp_volume") = dtrArti.Item("ar_volume")
                    Case "1"
                        .Item("mp_misura1") = dtrDoc.Item(strPrefix & "misura1")
                        .Item("mp_misura2") = dtrDoc.Item(strPrefix & "misura2")
                        .Item("mp_misura3") = dtrDoc.Item(strPrefix & "misura3")
                        .Item("mp_volume") = 0
                    Case "2"
                        .Item("mp_misura1") = 0
                        .Item("mp_misura2") = 0
                        .Item("mp_misura3") = 0
                        .Item("mp_volume") = 0
                    Case Else
                        .Item("mp_misura1") = 1
                        .Item("mp_misura2") = 1
                        .Item("mp_misura3") = 1
                        .Item("mp_volume") = 0
                End Select
            End With
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the unit table filled by CaricaUmMis, or Nothing after a handled error.
    ''' </summary>
    Public Overridable Function CaricaUnMis() As DataTable
        Dim dttUnMis As DataTable = New DataTable
        Try
            Call oCldPack.CaricaUmMis(strDittaCorrente, dttUnMis)
            Return dttUnMis
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Asks oCleComm, cast to CLELBMENU, for the article's unit; returns an empty string after a
    ''' handled error.
    ''' </summary>
    Public Overridable Function GetArticoUnMis(ByVal strCodart As String) As String
        Try
            Return DirectCast(oCleComm, CLELBMENU).TrovaArticoUnMis(strDittaCorrente, strCodart)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the stored tp_ultagg for the header. A failed read or a missing row gives a fixed
    ''' fallback date, and after a handled exception the function returns the default DateTime.
    ''' TestPreSalvaTestPac compares the result with the loaded value.
    ''' </summary>
    Public Overridable Function ControllaUltAgg(ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As DateTime
        Dim dttUlt As New DataTable
        Try
            If Not oCldPack.LeggiUltAgg(strDittaCorrente, lAnno, strSerie, lNum, dttUlt) Then
                Return NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
            End If
            If dttUlt.Rows.Count <> 0 Then
                Return NTSCDate(dttUlt.Rows(0).Item("tp_ultagg"))
            Else
                ControllaUltAgg = NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Splits each selected row (xx_selez 'S'). The user enters the quantity to extract; a new row
    ''' with that quantity goes in just before the original, which keeps the remainder. New rows are
    ''' first collected in dttTmp, a clone of MOVPAC, and inserted after the loop with the handlers
    ''' detached.
    ''' </summary>
    Public Overridable Sub Dividi()
        Dim lNRighe() As DataRow = Nothing
        Dim dtrRiga As DataRow
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer
        Dim lNuovaQuant As Decimal = 0
        Dim dblMemoRowState As Decimal = 0
        Dim dblMemoColli As Decimal = 0
        Dim dblMemoRow As Decimal = 0
        Dim dttTmp As New DataTable
        Dim dblMemoVolume As Decimal = 0
        Dim dblNewVolume As Decimal = 0
        Dim dblNewPeso As Decimal = 0
        Dim dblNewPesoNetto As Decimal = 0
        Dim dblOldPeso As Decimal = 0
        Dim dblOldPesoNetto As Decimal = 0
        Try
            dttTmp = dsShared.Tables("MOVPAC").Clone
            lNRighe = dsShared.Tables("MOVPAC").Select("xx_selez = 'S'")
            If lNRighe.Length > 0 Then
                For i = 0 To lNRighe.Length - 1
                    dtrRiga = lNRighe(i)
                    Dim nRigheMaggiori() As DataRow = Nothing
                    ' The new number lies halfway between the row's number and the next lower one,
                    ' rounded to two decimals: between 2 and 3 it is 2.5, and for a lowest row
                    ' numbered 3 it is 1.5.
                    nRigheMaggiori = dsShared.Tables("MOVPAC").Select("mp_riga < " & CDblSQL(NTSCDec(dtrRiga.Item("mp_riga"))), "mp_riga DESC")
                    If nRigheMaggiori.Length = 0 Then
                        dblMemoRow = ArrDbl(NTSCDec(dtrRiga.Item("mp_riga")) / 2, 2)
                    Else
                        dblMemoRow = ArrDbl((NTSCDec(dtrRiga.Item("mp_riga")) + NTSCDec(nRigheMaggiori(0).Item("mp_riga"))) / 2, 2)
                    End If
                    'controllo che non ce ne sia una con lo stesso numero di riga
                    nRigheMaggiori = dsShared.Tables("MOVPAC").Select("mp_riga = " & CDblSQL(dblMemoRow))
                    ' A rounded number that already exists stops the processing of this and the
                    ' following rows. Rows already split are still inserted.
                    If nRigheMaggiori.Length <> 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128711247503675037, "Non si possono inserire più righe in questo punto")))
                        Exit For
                    End If

                    Dim evtInput As New NTSEventArgs("INPUTBOX", oApp.Tr(Me, 128711309870251230, "Inserire la quantità da estrarre dall'articolo '|" & NTSCStr(dtrRiga.Item("mp_codart")) & "|'"))
                    ThrowRemoteEvent(evtInput)
                    ' An answer that converts to 0 skips this row.
                    dblMemoColli = NTSCDec(evtInput.RetValue)
                    If dblMemoColli = 0 Then
                        Continue For
                    End If
                    ' Colli, weights and volume are split in proportion to the quantity. Example:
                    ' quantity 10, colli 5, mp_peso 20 and volume 4, with 4 extracted, give a new
                    ' row with quantity 4, colli 2, peso 8 and volume 1.6, and leave 6, 3, 12 and
                    ' 2.4 on the original. The extracted amount must be below the row's quantity.
                    If dblMemoColli < NTSCDec(dtrRiga.Item("mp_quant")) Then
                        dblMemoVolume = dblMemoColli * NTSCDec(dtrRiga.Item("mp_volume")) / NTSCDec(dtrRiga.Item("mp_quant"))
                        dblNewVolume = NTSCDec(dtrRiga.Item("mp_volume")) - dblMemoVolume

                        dblOldPeso = dblMemoColli * NTSCDec(dtrRiga.Item("mp_peso")) / NTSCDec(dtrRiga.Item("mp_quant"))
                        dblOldPesoNetto = dblMemoColli * NTSCDec(dtrRiga.Item("mp_pesonetto")) / NTSCDec(dtrRiga.Item("mp_quant"))

                        dblNewPeso = NTSCDec(dtrRiga.Item("mp_peso")) - dblOldPeso
                        dblNewPesoNetto = NTSCDec(dtrRiga.Item("mp_pesonetto")) - dblOldPesoNetto

                        dblMemoRowState = dblMemoColli * NTSCDec(dtrRiga.Item("mp_colli")) / NTSCDec(dtrRiga.Item("mp_quant"))
                        ' These writes go through the attached handlers. The quantity write runs
                        ' BeforeColUpdate_mp_quant, which sets the weights from the article; the
                        ' proportional weights written next then replace those values.
                        dtrRiga.Item("mp_volume") = dblNewVolume
                        lNuovaQuant = NTSCDec(dtrRiga.Item("mp_quant")) - dblMemoColli
                        dtrRiga.Item("mp_colli") = NTSCDec(dtrRiga.Item("mp_colli")) - dblMemoRowState
                        dtrRiga.Item("mp_quant") = lNuovaQuant
                        dtrRiga.Item("mp_peso") = dblNewPeso
                        dtrRiga.Item("mp_pesonetto") = dblNewPesoNetto

                        ' The copy takes the row's values after the reduction above, then receives
                        ' the extracted figures, the new number and xx_selez 'N'.
                        dttTmp.ImportRow(lNRighe(i))
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("xx_selez") = "N"
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_colli") = dblMemoRowState
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_quant") = dblMemoColli
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_riga") = dblMemoRow
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_volume") = dblMemoVolume
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_peso") = dblOldPeso
                        dttTmp.Rows(dttTmp.Rows.Count - 1).Item("mp_pesonetto") = dblOldPesoNetto
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("",
                        oApp.Tr(Me, 128711328690746836, "La quantità da estrarre deve essere minore della totale. " & vbNewLine & _
                        "L'articolo |" & NTSCStr(dtrRiga.Item("mp_codart")) & "| non verrà diviso.")))
                    End If
                Next
                'eseguo l'update della tabella con la new row
                RemoveHandler dsShared.Tables("MOVPAC").ColumnChanging, AddressOf BeforeColUpdate
                ' Detached while rows are shifted, so the copies below run no per-column logic.
                RemoveHandler dsShared.Tables("MOVPAC").ColumnChanged, AddressOf AfterColUpdate

                ' Each new row goes in at the first position j whose mp_riga is greater than its
                ' own, which assumes the MOVPAC rows sit in ascending mp_riga order; the split row
                ' itself always has a higher number. A blank row is appended and every row from j
                ' onward moves down one place: ItemArray is copied and the Added or Modified state
                ' is restored after AcceptChanges, so unchanged rows stay unchanged. Row j then
                ' receives the new values and is marked Added.
                For i = 0 To dttTmp.Rows.Count - 1
                    For j = 0 To dsShared.Tables("MOVPAC").Rows.Count - 1
                        If NTSCDec(dttTmp.Rows(i).Item("mp_riga")) < NTSCDec(dsShared.Tables("MOVPAC").Rows(j).Item("mp_riga")) Then
                            ' Held True during the insertion, so OnAddNewRow and SalvaMovpac stand
                            ' aside.
                            bInDuplica = True
                            dsShared.Tables("MOVPAC").Rows.Add(dsShared.Tables("MOVPAC").NewRow())
                            For k = dsShared.Tables("MOVPAC").Rows.Count - 1 To j + 1 Step -1
                                dsShared.Tables("MOVPAC").Rows(k).ItemArray = dsShared.Tables("MOVPAC").Rows(k - 1).ItemArray
                                dsShared.Tables("MOVPAC").Rows(k).AcceptChanges()
                                Select Case dsShared.Tables("MOVPAC").Rows(k - 1).RowState
                                    Case DataRowState.Added
                                        dsShared.Tables("MOVPAC").Rows(k).SetAdded()
                                    Case DataRowState.Modified
                                        dsShared.Tables("MOVPAC").Rows(k).SetModified()
                                End Select
                            Next
                            dsShared.Tables("MOVPAC").Rows(j).ItemArray = dttTmp.Rows(i).ItemArray
                            dsShared.Tables("MOVPAC").Rows(j).AcceptChanges()
                            dsShared.Tables("MOVPAC").Rows(j).SetAdded()
                            bInDuplica = False
                            Exit For
                        End If
                    Next
                Next
                AddHandler dsShared.Tables("MOVPAC").ColumnChanging, AddressOf BeforeColUpdate
                AddHandler dsShared.Tables("MOVPAC").ColumnChanged, AddressOf AfterColUpdate
                ' The handlers are attached again at this point, so each reset of xx_selez passes
                ' through BeforeColUpdate and AfterColUpdate.
                If Not bDopoDividiMantieniSelezione Then
                    For i = 0 To dsShared.Tables("MOVPAC").Rows.Count - 1
                        dsShared.Tables("MOVPAC").Rows(i).Item("xx_selez") = "N"
                    Next
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the print query text from the accessor, or an empty string after a handled error.
    ''' </summary>
    Public Overridable Function GetQueryStampaPdf(ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer) As String
        Try
            Return oCldPack.GetQueryStampaPDF(strDittaCorrente, lAnno, strSerie, lNum)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Undoes the edits on the nRow-th MOVPAC row that matches strFilter; a negative index does
    ''' nothing. RejectChanges removes a row that is still in Added state. bHasChanges is reset
    ''' afterwards.
    ''' </summary>
    Public Overridable Function RipristinaMov(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            If nRow < 0 Then
                Return True
            End If
            dsShared.Tables("MOVPAC").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dttMovPac as a new table. Row i is paired with row i of dttTmp, the source lines it
    ''' was built from, so the two tables must line up. An article without sizes (ar_codtagl 0) is
    ''' copied once, with mp_indtagl 0 and a blank size. A sized article yields one row for each
    ''' size from 1 to 24 that has a non-zero quantity, using that quantity as colli and quantity
    ''' and taking the size label from TABTAGL. Rows whose article is not found are left out.
    ''' </summary>
    Public Overridable Function AttribuisciTaglia(ByRef dttTmp As DataTable, ByRef dttMovPac As DataTable, ByVal bDaMovmag As Boolean) As Boolean
        Dim dttArtico As New DataTable
        Dim r As DataRow() = Nothing
        Dim dttX As New DataTable
        Dim i As Integer, j As Integer
        Dim dttNew As New DataTable

        Try
            dttNew = dttMovPac.Clone
            For i = 0 To dttMovPac.Rows.Count - 1
                If oCldPack.ValCodiceDb(CLN__STD.NTSCStr(dttMovPac.Rows(i).Item("mp_codart")), _
                                     strDittaCorrente, _
                                     "ARTICO", "S", _
                                     "", _
                                     dttArtico, _
                                     "", "", "") Then
                    If NTSCInt(dttArtico.Rows(0).Item("ar_codtagl")) <> 0 Then
                        ' Column names use two-digit suffixes: size 3 reads mm_quant03 or
                        ' mo_quant03 and the label tb_dest03, and size 12 reads mm_quant12.
                        For j = 1 To 24
                            If bDaMovmag Then
                                ' Dalla movmag
                                If NTSCDec(dttTmp.Rows(i).Item("mm_quant" & NTSCStr(IIf(j < 10, "0" & j, j)))) <> 0 Then
                                    dttNew.ImportRow(dttMovPac.Rows(i))
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_indtagl") = j
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_quant") = NTSCDec(dttTmp.Rows(i).Item("mm_quant" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_colli") = NTSCDec(dttTmp.Rows(i).Item("mm_quant" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    If oCldPack.ValCodiceDb(CLN__STD.NTSCStr(dttArtico.Rows(0).Item("ar_codtagl")), _
                                                            strDittaCorrente, _
                                                            "TABTAGL", "S", _
                                                            "", _
                                                            dttX, "", "", "") Then
                                        dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_tctaglia") = NTSCStr(dttX.Rows(0).Item("tb_dest" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    End If
                                End If
                            Else
                                ' Dall'ordine
                                If NTSCDec(dttTmp.Rows(i).Item("mo_quant" & NTSCStr(IIf(j < 10, "0" & j, j)))) <> 0 Then
                                    dttNew.ImportRow(dttMovPac.Rows(i))
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_indtagl") = j
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_quant") = NTSCDec(dttTmp.Rows(i).Item("mo_quant" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_colli") = NTSCDec(dttTmp.Rows(i).Item("mo_quant" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    If oCldPack.ValCodiceDb(CLN__STD.NTSCStr(dttArtico.Rows(0).Item("ar_codtagl")), _
                                                            strDittaCorrente, _
                                                            "TABTAGL", "S", _
                                                            "", _
                                                            dttX, "", "", "") Then
                                        dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_tctaglia") = NTSCStr(dttX.Rows(0).Item("tb_dest" & NTSCStr(IIf(j < 10, "0" & j, j))))
                                    End If
                                Else
                                    ' Salto la riga
                                End If
                            End If
                        Next
                    Else
                        dttNew.ImportRow(dttMovPac.Rows(i))
                        dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_indtagl") = 0
                        dttNew.Rows(dttNew.Rows.Count - 1).Item("mp_tctaglia") = " "
                    End If
                End If
            Next
            ' When appending, numbering continues after the highest mp_riga in MOVPAC; otherwise
            ' dMaxRiga keeps its previous value.
            If bAggiungiRighe Then
                r = dsShared.Tables("MOVPAC").Select("", "mp_riga DESC")
                If r.Length > 0 Then
                    dMaxRiga = CLN__STD.NTSCDec(r(0).Item("mp_riga"))
                End If
            End If
            ' The first row gets the integer conversion of dMaxRiga plus the lIncremContatoreRiga
            ' field, and each further row adds the same step: dMaxRiga 7 and step 1 give 8, 9 and
            ' 10. The numbers set by the loaders are overwritten.
            For i = 0 To dttNew.Rows.Count - 1
                If i = 0 Then
                    dttNew.Rows(i).Item("mp_riga") = New Decimal(NTSCInt(dMaxRiga)) + lIncremContatoreRiga
                Else
                    dttNew.Rows(i).Item("mp_riga") = CLN__STD.NTSCDec(dttNew.Rows(i - 1).Item("mp_riga")) + lIncremContatoreRiga
                End If
            Next

            ' dttMovPac is ByRef, so the caller's variable now refers to the new table rather than
            ' the one passed in.
            dttMovPac = dttNew
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function


    ''' <summary>
    ''' Looks up the current firm in TABANAZ, using the firm code as the key, and returns tb_escomp.
    ''' An empty lookup makes Rows(0) throw into the handler, after which an empty string is
    ''' returned.
    ''' </summary>
    Public Overridable Function AnnoCompetenza() As String
        Dim dttDati As New DataTable
        Try
            oCldPack.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dttDati, "", "", "")
            Return CLN__STD.NTSCStr(dttDati.Rows(0).Item("tb_escomp"))
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Reads the 'V' counter, the same one SalvaTestPac advances through AggNuma, for the
    ''' upper-cased series and the given year.
    ''' </summary>
    Public Overridable Function LeggiNumerazione(ByVal strSerie As String, ByVal lAnno As Integer) As Integer
        Try
            Return oCldPack.LegNuma(strDittaCorrente, "V", UCase(strSerie), lAnno, True)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Existence check passed straight to the accessor with the current firm; it returns False
    ''' after a handled error, as do the two checks below.
    ''' </summary>
    Public Overridable Function EsistePacking(ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldPack.EsistePacking(strDittaCorrente, lAnno, strSerie, lNumero, dttOut)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    Public Overridable Function EsisteOrdine(ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldPack.EsisteOrdine(strDittaCorrente, strTipo, lAnno, strSerie, lNumero, dttOut)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    Public Overridable Function EsisteTestmag(ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldPack.EsisteTestmag(strDittaCorrente, strTipo, lAnno, strSerie, lNumero, dttOut)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the 'V1' counter (series ' ', year 0), then passes that value to AggNuma, whose return
    ''' value replaces it in lCod. A message from AggNuma is shown and the result is False.
    ''' </summary>
    Public Overridable Function NumaImpa(ByRef lCod As Integer) As Boolean
        Dim strErr As String = ""
        Try
            'Numerazione su "Packing"
            lCod = oCldPack.LegNuma(strDittaCorrente, "V1", " ", 0, True)

            lCod = oCldPack.AggNuma(strDittaCorrente, "V1", " ", 0, lCod, True, True, strErr, Nothing)
            If strErr <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strErr))
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Exit Try
            End If
        End Try
    End Function
    ''' <summary>
    ''' Search pass-through that takes the firm as a parameter instead of using strDittaCorrente,
    ''' like ZoomSepa below; Nothing is returned after a handled error.
    ''' </summary>
    Public Overridable Function ZoomSeor(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, ByVal strEvaso As String, ByVal strRiferim As String, ByVal strDitta As String) As DataSet
        Try
            Return oCldPack.ZoomSeor(strTipork, nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strDatConsDa, strDatConsA, strEvaso, strRiferim, strDitta)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return Nothing
            End If
        End Try
    End Function
    Public Overridable Function ZoomSepa(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal strEvaso As String, ByVal strRiferim As String, ByVal strDitta As String) As DataSet
        Try
            Return oCldPack.ZoomSepa(strTipork, nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strEvaso, strRiferim, strDitta)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return Nothing
            End If
        End Try
    End Function
End Class
