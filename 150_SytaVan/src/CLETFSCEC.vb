'------------------------------------------------------------------------------
'--- Tipo : CLASSE                                                          ---
'------------------------------------------------------------------------------
Imports SytaVan.CLN__STD


''' <summary>
''' Business logic for the SCADENEC due-date rows, whose activity-log description is "Gestione
''' scadenziario extra contabile". Init creates the typed data object and the lookup tables,
''' LeggiDatiDitta sets strDittaCorrente, and then Nuovo or Apri build the shared DataSet dsShared
''' and attach BeforeColUpdate and AfterColUpdate to its SCADENEC table. Every cell edit flows
''' through those two handlers, which call per-column BeforeColUpdate_/AfterColUpdate_ methods by
''' name to check codes, fill the in-memory xx_ description columns and derive the signed amounts;
''' bNonvalidare and strPrevCelValue decide when these steps are skipped. TestPreSalva checks added
''' and modified rows before a save. The CalcolaScadenze methods build an installment table, and the
''' SalvaScadenze methods split one existing row into several rows and save them.
''' </summary>
Public Class CLETFSCEC
  Inherits CLE__BASE

    ''' <summary>
    ''' These values are read back only through the matching read-only properties below, and no code
    ''' in this class assigns them after their initializers, so each property returns the value set
    ''' here.
    ''' </summary>
    Private Moduli_P As Int32 = 0
    Private ModuliExt_P As Int32 = 0
    Private ModuliSup_P As Int32 = 1024
    Private ModuliSupExt_P As Int32 = 0
    Private ModuliPtn_P As Int32 = 0
    Private ModuliPtnExt_P As Int32 = 0

    ''' <summary>
    ''' Typed reference to the same data-access object held in ocldBase, assigned by Init. Calls
    ''' that need members of this table's data class (GetData, AggNuma, ConvImpValuta,
    ''' GetDataPrevistaIncPag) go through it, so Init must have run before any of them.
    ''' </summary>
    Public oCldScec As CLDTFSCEC

    'Variabili globali della classe
    Public bOpen As Boolean = False
    ''' <summary>
    ''' Filled by LeggiDatiDitta with the TABANAZ record of the selected company; each call passes
    ''' this same table to the lookup again.
    ''' </summary>
    Public dttAnaz As New DataTable
    ''' <summary>
    ''' Together with strPnint, this is copied into every row that OnAddNewRow numbers. Apri loads
    ''' both from the first row it reads, and InitVars (also called by Ripristina) resets them to 0
    ''' and "N".
    ''' </summary>
    Public nValuta As Integer = 0   'Valuta impostata sul testata
    Public strPnint As String = "N" 'Gestione PN interno impostata sulla testata

    ''' <summary>
    ''' While True, BeforeColUpdate and AfterColUpdate return at once. OnAddNewRow raises it around
    ''' its own writes to sc_progr, sc_integr and sc_codvalu so those writes skip validation, and
    ''' clears it again even when an error occurs.
    ''' </summary>
    Public bNonvalidare As Boolean = False 'Variabile di sistema, non toccare !!!

    ''' <summary>
    ''' Sentinel for "no date". SetDefaultValue puts it into sc_datsca, sc_datscadorig and
    ''' sc_dtprevip. TestPreSalva treats a due date or document date equal to it as not entered, and
    ''' an original or expected date equal to it as still to be computed.
    ''' </summary>
    Public Const DEFAULT_DATE As String = "01/01/1900"

    'Oggetti per binding oggetti (valore reale viene passato al database)
    Protected dttTipPag As New DataTable
    Protected dttPeriodicita As New DataTable
    Protected dttDarave As New DataTable
    Protected dttOrigine As New DataTable

    Public ReadOnly Property Moduli As Int32
        Get
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt As Int32
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup As Int32
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt As Int32
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn As Int32
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt As Int32
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Each of the four lookup tables exposed here has a "cod" column holding the stored code and a
    ''' translated "val" column, built once from Init. The properties return the same instance every
    ''' time, so a bound control stores the code while showing the text.
    ''' </summary>
    Public ReadOnly Property TipoPagamento As DataTable
        Get
            Return Me.dttTipPag
        End Get
    End Property
    Public ReadOnly Property Periodicita As DataTable
        Get
            Return Me.dttPeriodicita
        End Get
    End Property

    Public ReadOnly Property Segno As DataTable
        Get
            Return Me.dttDarave
        End Get
    End Property
    Public ReadOnly Property Origine As DataTable
        Get
            Return Me.dttOrigine
        End Get
    End Property

    ''' <summary>
    ''' Periodicity codes accepted by CalcolaScadenzeDaParametri, which turns them into steps of 1,
    ''' 2, 3, 6 and 12 months; any other code leaves the step at 0.
    ''' </summary>
    Public Const PERIOD_MENSILE As String = "M"
    Public Const PERIOD_BIMESTRALE As String = "B"
    Public Const PERIOD_TRIMESTRALE As String = "T"
    Public Const PERIOD_SEMESTRALE As String = "S"
    Public Const PERIOD_ANNUALE As String = "A"

    ''' <summary>
    ''' Only SEGNO_PASSIVA changes a value. The AfterColUpdate handlers store sc_importo and
    ''' sc_impval negated when sc_darave equals it, and keep them as entered for any other sign.
    ''' </summary>
    Public Const SEGNO_ATTIVA As String = "D" 'Dare
    Public Const SEGNO_PASSIVA As String = "A" 'Avere

    ''' <summary>
    ''' ORIGINE_MANUALE is the default origin of new rows and of every row written by
    ''' SetScadenzaConCodpaga. In TestPreSalva, rows with origin X or Z skip the checks on partita
    ''' year, number and installment, and origin Z also skips the payment subtype check.
    ''' </summary>
    Public Const ORIGINE_MANUALE As String = "X"
    Public Const ORIGINE_ORDINI As String = "O"
    Public Const ORIGINE_IMPEGNI As String = "R"
    Public Const ORIGINE_DDT_EM_DA_FATT As String = "B"
    Public Const ORIGINE_DDT_RIC_DA_FATT As String = "M"
    Public Const ORIGINE_PROPOSTE_ORDINE As String = "Z"
    Public Const ORIGINE_FATTURE_EMMESSE_DA_CONTAB As String = "A"
    Public Const ORIGINE_FATTURE_RICEVUTE_DA_CONTAB As String = "L"
    Public Const ORIGINE_CONTRATTI_CS As String = "S"

    ''' <summary>
    ''' The generic data-layer name is replaced by BDTFSCEC before the base initialization, but only
    ''' while it still holds the base value, so a subclass that set its own name keeps it. After the
    ''' base call, ocldBase is cast to CLDTFSCEC, which throws InvalidCastException if it is another
    ''' type, and is initialised. Then the four lookup tables are filled. Those Set... methods add
    ''' columns, and a DataTable rejects duplicate column names, so a second Init on the same
    ''' instance ends in their error handling.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDTFSCEC"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Me.oCldScec = CType(Me.ocldBase, CLDTFSCEC)
        Me.oCldScec.Init(Me.oApp)

        SetTipoPagamento()
        SetPeriodicita()
        SetSegno()
        SetOrigine()

        Return True
    End Function
    ''' <summary>
    ''' Builds the payment-type list with integer codes 1 to 5 and translated labels; AcceptChanges
    ''' marks the rows Unchanged so the list never looks edited. As in every method of this class,
    ''' an error is rethrown as NTSException when GestErrorCallThrow returns True, and otherwise
    ''' reported through ThrowRemoteEvent before the method carries on.
    ''' </summary>
    Public Overridable Sub SetTipoPagamento()
        Try
            Me.dttTipPag.Columns.Add("cod", GetType(Integer))
            Me.dttTipPag.Columns.Add("val", GetType(String))

            Me.dttTipPag.Rows.Add(New Object() {1, oApp.Tr(Me, 129488024644500650, "Tratta")})
            Me.dttTipPag.Rows.Add(New Object() {2, oApp.Tr(Me, 129485624016781243, "R.B. o RIBA")})
            Me.dttTipPag.Rows.Add(New Object() {3, oApp.Tr(Me, 129485624105688791, "Rim.Diretta")})
            Me.dttTipPag.Rows.Add(New Object() {4, oApp.Tr(Me, 129485624160847159, "Contanti")})
            Me.dttTipPag.Rows.Add(New Object() {5, oApp.Tr(Me, 129485624271945175, "Accr.Bancario")})

            Me.dttTipPag.AcceptChanges()
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' The string codes come from SEGNO_ATTIVA and SEGNO_PASSIVA, so the values bound to sc_darave
    ''' are exactly the ones the AfterColUpdate handlers compare against when choosing the sign.
    ''' </summary>
    Public Overridable Sub SetSegno()
        Try
            Me.dttDarave.Columns.Add("cod", GetType(String))
            Me.dttDarave.Columns.Add("val", GetType(String))

            Me.dttDarave.Rows.Add(New Object() {SEGNO_ATTIVA, oApp.Tr(Me, 129506140500231867, "Attiva")})
            Me.dttDarave.Rows.Add(New Object() {SEGNO_PASSIVA, oApp.Tr(Me, 129506140641956966, "Passiva")})


            Me.dttDarave.AcceptChanges()
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Lists every ORIGINE_ constant with its label, in the order shown. The codes stored in
    ''' sc_origine through this list are the ones TestPreSalva and SetDefaultValue compare with or
    ''' assign.
    ''' </summary>
    Public Overridable Sub SetOrigine()
        Try
            Me.dttOrigine.Columns.Add("cod", GetType(String))
            Me.dttOrigine.Columns.Add("val", GetType(String))

            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_MANUALE, oApp.Tr(Me, 129507273803375788, "Manuale")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_ORDINI, oApp.Tr(Me, 129507274043072492, "Ordini")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_IMPEGNI, oApp.Tr(Me, 129507274355740748, "Impegni")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_DDT_EM_DA_FATT, oApp.Tr(Me, 129507274639501644, "DDT emmessi da fatt.")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_DDT_RIC_DA_FATT, oApp.Tr(Me, 129507274888104940, "DDT ricevuti da fatt.")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_FATTURE_EMMESSE_DA_CONTAB, oApp.Tr(Me, 129597128657240349, "Fatture emmesse da cont.")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_FATTURE_RICEVUTE_DA_CONTAB, oApp.Tr(Me, 129597128674740909, "Fatture ricevute da cont.")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_PROPOSTE_ORDINE, oApp.Tr(Me, 129507275636414924, "Proposte d'ordine")})
            Me.dttOrigine.Rows.Add(New Object() {ORIGINE_CONTRATTI_CS, oApp.Tr(Me, 129507275636414925, "Contratti CS")})

            Me.dttOrigine.AcceptChanges()
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Metodo che restituisce informazioni generali della ditta
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        ' Loads the company record into dttAnaz and then makes strDitta the current company.
        ' strDittaCorrente feeds the codditt default, the company-bound code lookups and the
        ' progressive numbering, so this must run before Nuovo or Apri. The method returns False
        ' only when an exception is reported instead of rethrown.
        Try
            'Carica le informazioni della ditta
            oCldScec.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnaz)
            strDittaCorrente = strDitta
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Imposta dsShared su SCADENEC 
    ''' </summary>
    Public Overridable Function PrepareDsShared() As Boolean

        ' The result starts as True and is then replaced by the GetTableStructure result, so a
        ' failed structure read returns False and leaves dsShared as it was. The code relies on
        ' the returned table belonging to a DataSet under the name SCADENEC.
        PrepareDsShared = True

        Dim dttStru As New DataTable
        Try

            PrepareDsShared = ocldBase.GetTableStructure("SCADENEC", False, dttStru)
            If PrepareDsShared Then

                ' ******************************* Va associato al frame
                dsShared = dttStru.DataSet

                ' The xx_ columns exist only in memory and are added to the structure read from
                ' the database. The BeforeColUpdate handlers and SalvaScadenzeConCodpaga write
                ' descriptions and looked-up values into them, so they must be present before the
                ' handlers are attached, otherwise those writes fail on a missing column.
                dsShared.Tables("SCADENEC").Columns.Add("xx_selriga", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_conto", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_tipo", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codvfde", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_desvfde", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_trating", GetType(String))

                dsShared.Tables("SCADENEC").Columns.Add("xx_flpagab", GetType(String))

                dsShared.Tables("SCADENEC").Columns.Add("xx_causale", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codpaga", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codstpg", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codbanc", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_controp", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_tipocontrop", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codvalu", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codcage", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_coddest", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_commeca", GetType(String))
                dsShared.Tables("SCADENEC").Columns.Add("xx_codnaut", GetType(String))

                ' Defaults are applied to the freshly built dsShared and only affect rows created
                ' afterwards, such as rows the user adds in the grid.
                SetDefaultValue(dsShared)

                ' From here on, every value change in SCADENEC passes first through
                ' BeforeColUpdate, which can adjust or refuse the proposed value, and then through
                ' AfterColUpdate, which derives dependent columns.
                AddHandler dsShared.Tables("SCADENEC").ColumnChanging, New DataColumnChangeEventHandler(AddressOf Me.BeforeColUpdate)
                AddHandler dsShared.Tables("SCADENEC").ColumnChanged, New DataColumnChangeEventHandler(AddressOf Me.AfterColUpdate)
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Function
    ''' <summary>
    ''' Resets the header values that OnAddNewRow copies into new rows. Apri calls it when its query
    ''' returns no rows, and Ripristina calls it after every restore.
    ''' </summary>
    Public Overridable Sub InitVars()
        Try
            Me.nValuta = 0
            Me.strPnint = "N"
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Reads the ScriviActlog option of BSTFSCEC with default "0". Only when the setting comes back
    ''' as a single space does the application flag ScriviActlogD decide, turning it into "-1". The
    ''' strActLog... members then receive the program name, the table name and the translated
    ''' description.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As System.Data.DataSet)

        Try
            strActLog = Me.ocldBase.GetSettingBus("BSTFSCEC", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            If strActLog = " " Then
                If oApp.ScriviActlogD = True Then strActLog = "-1"
            End If

            strActLogProg = "BSTFSCEC"
            strActLogNomOggLog = "SCADENEC"
            strActLogDesLog = oApp.Tr(Me, 128252074904300000, "Gestione scadenziario extra contabile")

            ' *** Assegna i valori di default della tabella
            ' *** e carica le tabelle per gli array
            Me.oCldScec.SetTableDefaultValueFromDB("SCADENEC", ds)

            ' *** Valori di default 
            ' *** Assegna eventuali valori di default
            ds.Tables("SCADENEC").Columns("codditt").DefaultValue = strDittaCorrente
            ' The column defaults set here override those loaded by SetTableDefaultValueFromDB and
            ' apply only to rows created later. codditt takes the company chosen in
            ' LeggiDatiDitta. The three date columns take the DEFAULT_DATE sentinel so
            ' TestPreSalva can tell they were never set. sc_darave starts as SEGNO_ATTIVA, which
            ' keeps the derived amounts positive.
            ds.Tables("SCADENEC").Columns("sc_origine").DefaultValue = ORIGINE_MANUALE
            ds.Tables("SCADENEC").Columns("sc_datsca").DefaultValue = NTSCDate(DEFAULT_DATE)
            ds.Tables("SCADENEC").Columns("sc_datscadorig").DefaultValue = NTSCDate(DEFAULT_DATE)
            ds.Tables("SCADENEC").Columns("sc_dtprevip").DefaultValue = NTSCDate(DEFAULT_DATE)
            ' sc_datdoc defaults to today, so a new row passes TestPreSalva's document-date check
            ' unless the user clears it. sc_annpar takes the current year, and sc_opnome the
            ' logged-in user's name.
            ds.Tables("SCADENEC").Columns("sc_datdoc").DefaultValue = Now.Date
            ds.Tables("SCADENEC").Columns("sc_darave").DefaultValue = SEGNO_ATTIVA
            ' 1 is the first code of the payment-type list built by SetTipoPagamento.
            ds.Tables("SCADENEC").Columns("sc_tippaga").DefaultValue = 1
            ds.Tables("SCADENEC").Columns("sc_annpar").DefaultValue = DateTime.Now.Year
            ds.Tables("SCADENEC").Columns("sc_opnome").DefaultValue = oApp.User.Nome
            ' Stored as text in the current culture's short-date format, not as a Date value.
            ds.Tables("SCADENEC").Columns("sc_ultagg").DefaultValue = Date.Now.ToShortDateString

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

#Region "Override methods"
    ''' <summary>
    ''' Replaces dsShared with a fresh, empty structure from PrepareDsShared and hands the same
    ''' DataSet back through ds, so the caller and this object edit one table. AcceptChanges plus
    ''' clearing bHasChanges leave a clean state, so TestPreSalva, which selects only added or
    ''' modified rows, starts with nothing to check. An NTSException, including one rethrown by
    ''' PrepareDsShared, is caught and reported by its message only, and Nuovo returns False.
    ''' </summary>
    Public Function Nuovo(ByRef ds As DataSet) As Boolean
        Nuovo = True
        Dim dttStru As New DataTable
        Try
            If PrepareDsShared() Then
                ds = dsShared

                dsShared.Tables("SCADENEC").AcceptChanges()
                Me.bHasChanges = False

            Else
                Nuovo = False
            End If

        Catch Err As NTSException
            ThrowRemoteEvent(New NTSEventArgs("", Err.Message))
            Nuovo = False
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

            Nuovo = False
        End Try

    End Function

    ''' <summary>
    ''' GetData fills dsShared for the current company, the current strPnint value and the caller's
    ''' filter. When it fails, Apri returns False without applying defaults or attaching handlers.
    ''' </summary>
    Public Overrides Function Apri(ByVal strWhere As String, ByRef ds As DataSet) As Boolean

        Dim lLenRic As Integer = 0

        Try

            If Me.oCldScec.GetData(strDittaCorrente, strPnint, strWhere, dsShared) Then
                'Carica valori di default 
                SetDefaultValue(dsShared)

                ' The currency and integration flag of the first loaded row become the header
                ' values that OnAddNewRow copies into rows added later; with no rows they fall
                ' back to the 0 and "N" set by InitVars.
                If dsShared.Tables("SCADENEC").Rows.Count > 0 Then 'Può accadere?
                    Me.nValuta = CType(dsShared.Tables("SCADENEC").Rows(0).Item("sc_codvalu"), Integer)
                    Me.strPnint = CType(dsShared.Tables("SCADENEC").Rows(0).Item("sc_integr"), String)
                Else
                    InitVars()
                End If

                ' The rows just loaded are accepted before the handlers are attached and before
                ' bHasChanges is cleared, so only edits made from now on count as changes and
                ' reach TestPreSalva.
                ds = dsShared

                dsShared.Tables("SCADENEC").AcceptChanges()
                AddHandler dsShared.Tables("SCADENEC").ColumnChanging, New DataColumnChangeEventHandler(AddressOf Me.BeforeColUpdate)
                AddHandler dsShared.Tables("SCADENEC").ColumnChanged, New DataColumnChangeEventHandler(AddressOf Me.AfterColUpdate)
                Me.bHasChanges = False
            Else
                Return False
            End If

        Catch er As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(er, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(er, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' BeforeColUpdate calls this the first time any column is edited on a row whose sc_progr is
    ''' still 0, that is, a row added in the grid. It reads the next progressive for the current
    ''' company and series "SC", passes that number to AggNuma, and copies the header currency and
    ''' integration flag into the row.
    ''' </summary>
    Public Overridable Sub OnAddNewRow(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Try
            ' Raised before writing into e.Row, because each of those writes fires ColumnChanging
            ' and ColumnChanged on the table. Without the flag, the sc_progr write would re-enter
            ' BeforeColUpdate while sc_progr is still 0 and call OnAddNewRow again, without end.
            Me.bNonvalidare = True
            'Calcola il numero progressivo
            e.Row("sc_progr") = ocldBase.LegNuma(Me.strDittaCorrente, "SC", " ", 0, True)
            'Incrementa il numero a rollback 
            oCldScec.AggNuma(Me.strDittaCorrente, "SC", " ", 0, e.Row("sc_progr"), True, True)
            e.Row("sc_integr") = strPnint
            e.Row("sc_codvalu") = nValuta

            Me.bNonvalidare = False

        Catch Err As Exception
            ' The flag is cleared before rethrowing as well as in Finally, so it never stays True
            ' and silences all later validation.
            If GestErrorCallThrow() Then
                Me.bNonvalidare = False
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        Finally
            Me.bNonvalidare = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs before a new value is stored, as the entry point for all per-cell checks. The checks
    ''' run in this order: the bNonvalidare bypass, the unchanged-value shortcut, numbering of new
    ''' rows, CheckCellaShort, and finally the column's own handler.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strError As String = ""

        Try
            ' Writes made by OnAddNewRow are let through without any check.
            If Me.bNonvalidare Then Exit Sub

            ' When ValoriUguali finds the proposed text equal to the current text, the column name
            ' in upper case plus ";" is appended to strPrevCelValue and nothing else runs;
            ' AfterColUpdate later removes that token. Example: re-entering the same account
            ' appends "SC_CONTO;", and the matching AfterColUpdate call removes it without setting
            ' bHasChanges. The next step numbers a row that still has sc_progr 0 before any
            ' validation.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                Me.strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            'Aggiunta riga corrente nel caso in cui la riga veniva inserita dall'utente
            If NTSCInt(e.Row("sc_progr")) = 0 Then Call OnAddNewRow(sender, e)

            ' The message from CheckCellaShort becomes an NTSException, which the Catch below
            ' rethrows or reports like any other error.
            If Not CheckCellaShort(e, strError) Then
                Throw New NTSException(strError)
            End If

            ' Per-column validation is found by name: column sc_codbanc resolves to
            ' BeforeColUpdate_sc_codbanc. GetMethod searches the public methods of the runtime
            ' type, so a subclass can add or override a handler just by naming it this way.
            ' Columns without such a method are accepted as proposed, and two public overloads
            ' with the same name would make GetMethod throw AmbiguousMatchException.
            Dim lMethod As String = "BeforeColUpdate_" & e.Column.ColumnName.ToLower()

            Dim meth As System.Reflection.MethodInfo = Me.GetType.GetMethod(lMethod)

            If Not meth Is Nothing Then
                ' An exception raised inside the invoked handler reaches this Catch wrapped in
                ' TargetInvocationException.
                meth.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

#Region "Segue inserire qui un BeforeColUpdate_xxx per ogni campo della griglia"

    ''' <summary>
    ''' A nonzero account is looked up in ANAGRA for the current company. If found, the proposed
    ''' value is normalised to the integer, and the row gets the account's description, type, rating
    ''' label, payment, agent, destination and bank data. Each of those writes fires the table's
    ''' change events, so the handlers of sc_codpaga, sc_codcage, sc_coddest, sc_codbanc, sc_abi and
    ''' sc_cab run in turn, while sc_conto itself still holds its previous value because
    ''' ColumnChanging fires before the new value is stored.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iConto As Integer = 0
        Dim dttConto As New DataTable

        Try
            iConto = NTSCInt(e.ProposedValue)
            If iConto <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, strDittaCorrente, "ANAGRA", "N", "", dttConto) Then

                    e.ProposedValue = iConto
                    e.Row("xx_conto") = dttConto.Rows(0).Item("an_descr1")
                    e.Row("xx_tipo") = dttConto.Rows(0).Item("an_tipo")

                    e.Row("xx_codvfde") = dttConto.Rows(0).Item("an_codvfde")

                    ' The rating code becomes a fixed label; any value other than "1" to "4" gives
                    ' "Non gestito".
                    Dim dRating As String = NTSCStr(dttConto.Rows(0).Item("an_trating"))
                    If dRating = "1" Then
                        e.Row("xx_trating") = "Inderogabile"
                    ElseIf dRating = "2" Then
                        e.Row("xx_trating") = "Certo"
                    ElseIf dRating = "3" Then
                        e.Row("xx_trating") = "Incerto"
                    ElseIf dRating = "4" Then
                        e.Row("xx_trating") = "Inattendibile"
                    Else
                        e.Row("xx_trating") = "Non gestito"
                    End If

                    e.Row("sc_codpaga") = dttConto.Rows(0).Item("an_codpag")

                    e.Row("sc_codcage") = dttConto.Rows(0).Item("an_agente")

                    e.Row("sc_coddest") = dttConto.Rows(0).Item("an_destin")

                    e.Row("sc_codbanc") = dttConto.Rows(0).Item("an_codbanc")


                    e.Row("sc_abi") = dttConto.Rows(0).Item("an_abi")
                    e.Row("sc_cab") = dttConto.Rows(0).Item("an_cab")
                    e.Row("sc_banc1") = dttConto.Rows(0).Item("an_banc1")
                    e.Row("sc_banc2") = dttConto.Rows(0).Item("an_banc2")
                    e.Row("sc_numcc") = dttConto.Rows(0).Item("an_rifriba")
                    e.Row("sc_cin") = dttConto.Rows(0).Item("an_cin")
                    e.Row("sc_iban") = dttConto.Rows(0).Item("an_iban")
                    e.Row("sc_prefiban") = dttConto.Rows(0).Item("an_prefiban")


                Else
                    ' An unknown account is refused by putting the current value back into
                    ' ProposedValue, so the cell keeps its old content and no derived field
                    ' changes. The message is sent as a remote event, not thrown. The handlers
                    ' below refuse unknown codes the same way.
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788175706993, "Codice conto non è corretto.")))
                End If
            Else
                ' Zero, which includes any value NTSCInt turns into 0, clears the account-derived
                ' fields. Setting sc_codpaga to 0 also clears sc_codstpg through its handler, and
                ' the zero codes for agent, destination and bank make their handlers only blank
                ' their descriptions.
                e.Row("sc_codpaga") = 0
                e.Row("xx_conto") = ""
                e.Row("xx_tipo") = ""
                e.Row("xx_codvfde") = ""
                e.Row("xx_trating") = ""
                e.Row("sc_codcage") = 0
                e.Row("sc_coddest") = 0
                e.Row("sc_codbanc") = 0
                e.Row("sc_abi") = 0
                e.Row("sc_cab") = 0
                e.Row("sc_banc1") = ""
                e.Row("sc_banc2") = ""
                e.Row("sc_numcc") = ""
                e.Row("sc_cin") = ""
                e.Row("sc_iban") = ""
                e.Row("sc_prefiban") = ""

            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Same ANAGRA lookup as for sc_conto, but it only fills the contra-account description and
    ''' type and copies no payment or bank data.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_controp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Dim iControp As Integer = 0
        Dim dttControp As New DataTable

        Try
            iControp = NTSCInt(e.ProposedValue)
            If iControp <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, strDittaCorrente, "ANAGRA", "N", "", dttControp) Then

                    e.ProposedValue = iControp
                    e.Row("xx_controp") = dttControp.Rows(0).Item("an_descr1")
                    e.Row("xx_tipocontrop") = dttControp.Rows(0).Item("an_tipo")

                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788237119138, "Codice contropartita non è corretto.")))
                End If
            Else
                e.Row("xx_controp") = ""
                e.Row("xx_tipocontrop") = ""
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the other code handlers, an unknown code is not refused: the proposed value is kept
    ''' and only the description is blanked. The description comes back through the string argument
    ''' of the lookup rather than through a table.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_xx_codvfde(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim ivat As Integer = 0
        Dim strDescr As String = Nothing

        Try
            ivat = NTSCInt(e.ProposedValue)
            If ivat <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABVFDE", "N", strDescr, Nothing) Then
                    e.Row("xx_desvfde") = strDescr
                Else
                    e.Row("xx_desvfde") = ""
                End If

            Else
                e.Row("xx_desvfde") = ""
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' TestSerieMaxLen may return an adjusted series text, and only a different result replaces the
    ''' proposal. An empty result becomes a single space, so this handler never lets the column
    ''' become empty.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfpar(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strAlfa As String = ""

        Try
            strAlfa = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)

            If strAlfa <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strAlfa

            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = " "
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' A valid payment code fills its description and writes its subtype into sc_codstpg, which
    ''' triggers BeforeColUpdate_sc_codstpg. The payment's own tb_tippaga is used only when it has
    ''' no subtype (tb_codstpg 0); otherwise the subtype handler sets sc_tippaga from TABSTPG. Zero
    ''' clears the description and the subtype.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim icodpaga As Integer = 0
        Dim dttCodpaga As New DataTable

        Try
            icodpaga = NTSCInt(e.ProposedValue)
            If icodpaga <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABPAGA", "N", "", dttCodpaga) Then

                    e.Row("xx_codpaga") = dttCodpaga.Rows(0).Item("tb_despaga")
                    e.Row("sc_codstpg") = dttCodpaga.Rows(0).Item("tb_codstpg")
                    If CInt(dttCodpaga.Rows(0).Item("tb_codstpg")) = 0 Then
                        e.Row("sc_tippaga") = dttCodpaga.Rows(0).Item("tb_tippaga")
                    End If

                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788456202668, "Codice pagamento non è corretto.")))
                End If
            Else
                e.Row("xx_codpaga") = ""
                e.Row("sc_codstpg") = 0
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' A valid subtype sets its description and always overwrites sc_tippaga with the subtype's
    ''' payment type. Zero only blanks the description and leaves sc_tippaga as it was.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codstpg(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Dim iCodstpg As Integer = 0
        Dim dttCodstpg As New DataTable

        Try
            iCodstpg = NTSCInt(e.ProposedValue)
            If iCodstpg <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABSTPG", "N", "", dttCodstpg) Then

                    e.Row("xx_codstpg") = dttCodstpg.Rows(0).Item("tb_desstpg")
                    e.Row("sc_tippaga") = dttCodstpg.Rows(0).Item("tb_tippaga")


                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788508238913, "Codice sottotipo pagamento non è corretto.")))
                End If
            Else
                e.Row("xx_codstpg") = ""
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Looks the bank code up in TABBANC for the current company and shows the returned
    ''' description. Unlike sc_conto, it does not touch the ABI, CAB or other bank fields.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codbanc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Dim iBanca As Integer = 0
        Dim strBanca As String = Nothing

        Try
            iBanca = NTSCInt(e.ProposedValue)
            If iBanca <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, strDittaCorrente, "TABBANC", "N", strBanca, Nothing) Then
                    e.Row("xx_codbanc") = strBanca
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788620437183, "Codice banca non è corretto.")))
                End If
            Else
                e.Row("xx_codbanc") = ""
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern for the agent code, checked in TABCAGE for the current company and described in
    ''' xx_codcage.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codcage(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iAgente As Integer = 0
        Dim strAgente As String = Nothing

        Try
            iAgente = NTSCInt(e.ProposedValue)
            If iAgente <> 0 Then
                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, strDittaCorrente, "TABCAGE", "N", strAgente, Nothing) Then
                    e.Row("xx_codcage") = strAgente
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788682630653, "Codice agente non è corretto.")))
                End If
            Else
                e.Row("xx_codcage") = ""
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Validates the currency in TABVALU and shows its description. It does not change nValuta,
    ''' which stays the header value copied into new rows.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codvalu(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iValuta As Integer = 0
        Dim strValuta As String = Nothing

        Try
            iValuta = NTSCInt(e.ProposedValue)
            If iValuta <> 0 Then
                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABVALU", "N", strValuta, Nothing) Then
                    e.Row("xx_codvalu") = strValuta
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788747480628, "Codice valuta non è corretto.")))
                End If
            Else
                e.Row("xx_codvalu") = ""
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' The commessa code is checked in COMMESS for the current company, and the returned
    ''' description goes to xx_commeca.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iCommeca As Integer = 0
        Dim strCommeca As String = Nothing

        Try
            iCommeca = NTSCInt(e.ProposedValue)
            If iCommeca <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, strDittaCorrente, "COMMESS", "N", strCommeca, Nothing) Then
                    e.Row("xx_commeca") = strCommeca
                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788809049038, "Codice commessa non è corretto.")))
                End If
            Else
                e.Row("xx_commeca") = ""
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' A valid ABI code writes the returned bank name into sc_banc1. Zero leaves the row untouched,
    ''' so clearing the ABI does not clear sc_banc1 or sc_cab.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_abi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)


        Dim iAbi As Integer = 0
        Dim strNomeBanca As String = ""

        Try
            iAbi = NTSCInt(e.ProposedValue)
            If iAbi <> 0 Then
                If Not Me.oCldScec.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ABI", "N", strNomeBanca, Nothing) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788865460703, "Codice abi non è corretto.")))
                Else
                    e.Row("sc_banc1") = strNomeBanca
                End If
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' The CAB is checked together with the row's current sc_abi, passed as the extra argument, so
    ''' the ABI has to be set first; a valid pair writes the branch name into sc_banc2. When the
    ''' sc_conto handler fills both, it writes sc_abi before sc_cab, which keeps that order.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_cab(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strAgBanc As String = ""

        Try
            If NTSCInt(e.ProposedValue) <> 0 Then

                If Not Me.oCldScec.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "CAB", "N", strAgBanc, Nothing, e.Row("sc_abi").ToString) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788925935258, "Codice cab non corretto")))
                Else
                    e.Row("sc_banc2") = strAgBanc
                End If
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' The causale code is checked in TABCAUC without a company argument. A refusal restores the
    ''' old value, and zero blanks xx_causale.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_causale(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim iCausale As Integer = 0
        Dim strNomecausale As String = Nothing

        Try
            iCausale = NTSCInt(e.ProposedValue)
            If iCausale <> 0 Then
                If Not Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABCAUC", "N", strNomecausale, Nothing) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495789011099683, "Codice causale non è corretto.")))
                Else
                    e.Row("xx_causale") = strNomecausale
                End If
            Else
                e.Row("xx_causale") = ""
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' A valid code also copies its tb_flpagab flag into xx_flpagab. Zero puts back the
    ''' DefaultValue of xx_flpagab from the table in dsShared rather than an empty string.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_codnaut(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iCodnauth As Integer = 0
        Dim dttNaut As New DataTable

        Try
            iCodnauth = NTSCInt(e.ProposedValue)
            If iCodnauth <> 0 Then

                If Me.ocldBase.ValCodiceDb(e.ProposedValue.ToString.Trim, "", "TABNAUT", "N", "", dttNaut) Then

                    e.Row("xx_codnaut") = dttNaut.Rows(0).Item("tb_desnaut")
                    e.Row("xx_flpagab") = dttNaut.Rows(0).Item("tb_flpagab")

                Else
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129490830048864438, "Codice nota autorizzativa non è corretto.")))
                End If
            Else
                e.Row("xx_codnaut") = ""
                e.Row("xx_flpagab") = dsShared.Tables("SCADENEC").Columns("xx_flpagab").DefaultValue
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' A destination is valid only together with the row's sc_conto, passed as the extra argument,
    ''' and the message covers both an unknown code and a missing account. When this runs from the
    ''' sc_conto handler, e.Row still holds the previous account.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_coddest(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iDestin As Integer = 0
        Dim strDestin As String = Nothing

        Try
            iDestin = NTSCInt(e.ProposedValue)

            If iDestin <> 0 Then
                If Not Me.oCldScec.ValCodiceDb(e.ProposedValue.ToString,
                                               strDittaCorrente,
                                               "DESTDIV",
                                               "N",
                                               strDestin,
                                               Nothing,
                                               e.Row("sc_conto").ToString) Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495789268780668, "Codice destinazione diversa inesistente (oppure codice conto non impostato)")))
                Else
                    e.Row("xx_coddest") = strDestin
                End If
            Else
                e.Row("xx_coddest") = ""
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub
    ''' <summary>
    ''' An empty operator name is replaced with the logged-in user's name instead of being stored
    ''' empty.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_opnome(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If e.ProposedValue.ToString = "" Then
                e.ProposedValue = oApp.User.Nome
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Same TestSerieMaxLen normalisation as sc_alfpar, but here an empty value stays empty.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_sc_alfdoc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim strAlfa As String = ""

        Try
            strAlfa = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)

            If strAlfa <> NTSCStr(e.ProposedValue) Then e.ProposedValue = strAlfa

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Runs after a value has been stored. If BeforeColUpdate left this column's token in
    ''' strPrevCelValue, the edit is treated as unchanged: the first occurrence of "NAME;" is
    ''' removed and nothing else happens. Otherwise the object is marked changed, and a GRIAGG event
    ''' carrying table and column joined by "§" (for example "SCADENEC§sc_importoda") tells the
    ''' client which cell changed. The row edit is then ended, and a public AfterColUpdate_ method
    ''' named after the column, if one exists, is invoked as in BeforeColUpdate.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If Me.bNonvalidare Then Exit Sub

            If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                Me.strPrevCelValue = Me.strPrevCelValue.Remove(Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            Me.bHasChanges = True

            'Evento di avvenuto cambiamento valore di una cella 
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            'Chiude (forza salvataggio) la colonna corrente
            e.Row.EndEdit()
            'Chiude (forza salvataggio) la riga corrente
            e.Row.EndEdit()

            Dim lMethod As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower()

            Dim meth As System.Reflection.MethodInfo = Me.GetType.GetMethod(lMethod)
            If Not meth Is Nothing Then
                meth.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

#Region "Segue inserire qui un AfterColUpdate_xxx per ogni campo della griglia"

    ''' <summary>
    ''' Re-derives both signed amounts when the sign changes. Example: sc_importoda 100 and
    ''' sc_impvalda 80 with sign "A" give sc_importo -100 and sc_impval -80, and switching back to
    ''' "D" gives 100 and 80; the entered columns themselves are not changed.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_darave(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If CType(e.Row("sc_darave").ToString, String) = SEGNO_PASSIVA Then
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda")) * -1
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda")) * -1
            Else
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda"))
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Keeps sc_importo as the signed copy of the entered amount and leaves sc_impval to the
    ''' currency handlers. It also runs when the sc_impvalda or sc_cambio handlers write a converted
    ''' sc_importoda.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_importoda(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If CType(e.Row("sc_darave").ToString, String) = SEGNO_PASSIVA Then
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda")) * -1
            Else
                e.Row("sc_importo") = NTSCDec(e.Row("sc_importoda"))
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' First refreshes the signed currency amount. When both the currency amount and the exchange
    ''' rate are nonzero, ConvImpValuta converts the amount using the row's currency code, due date
    ''' and rate, and the result is stored in sc_importoda. That write fires the change events
    ''' again, so AfterColUpdate_sc_importoda derives sc_importo with the same sign. With a zero
    ''' amount or rate, sc_importoda keeps its value.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_impvalda(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim importoEuro As New Decimal(0.0)

        Try
            If CType(e.Row("sc_darave").ToString, String) = SEGNO_PASSIVA Then
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda")) * -1
            Else
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If

            ' And evaluates both comparisons, so a zero on either side skips the conversion.
            If NTSCDec(e.Row("sc_impvalda")) <> 0 And NTSCDec(e.Row("sc_cambio")) <> 0 Then
                importoEuro = Me.oCldScec.ConvImpValuta(strDittaCorrente, False, NTSCDec(e.Row("sc_impvalda")), NTSCInt(e.Row("sc_codvalu")), NTSCDate(e.Row("sc_datsca")), NTSCDec(e.Row("sc_cambio")), False)
                e.Row("sc_importoda") = importoEuro
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as the sc_impvalda handler, so changing the rate recomputes the converted amount
    ''' from the currency amount already in the row.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_sc_cambio(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim importoEuro As New Decimal(0.0)

        Try
            If CType(e.Row("sc_darave").ToString, String) = SEGNO_PASSIVA Then
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda")) * -1
            Else
                e.Row("sc_impval") = NTSCDec(e.Row("sc_impvalda"))
            End If

            If NTSCDec(e.Row("sc_impvalda")) <> 0 And NTSCDec(e.Row("sc_cambio")) <> 0 Then
                importoEuro = Me.oCldScec.ConvImpValuta(strDittaCorrente, False, NTSCDec(e.Row("sc_impvalda")), NTSCInt(e.Row("sc_codvalu")), NTSCDate(e.Row("sc_datsca")), NTSCDec(e.Row("sc_cambio")), False)
                e.Row("sc_importoda") = importoEuro
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    Public Overridable Sub AfterColUpdate_sc_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim iConto As Integer = 0
        Dim dttConto As New DataTable

        Try

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Checks only rows added or modified since the last AcceptChanges, in table order, and returns
    ''' False at the first rule a row breaks, after a message naming the row by sc_progr. Required
    ''' on every row: an account, a due date and document date different from DEFAULT_DATE, and a
    ''' nonzero signed amount. A payment subtype is required unless the origin is Z. For origins
    ''' other than X and Z, the partita year and the installment number are also required, and a
    ''' partita number of 0 is accepted only if the user does not answer "NO".
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean

        Dim drTest() As DataRow

        Dim ev As NTSEventArgs = Nothing
        Dim nCont As Integer = 0

        Try

            ' Deleted rows are not selected, so they are never validated here.
            drTest = dsShared.Tables("SCADENEC").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

            For nCont = 0 To drTest.Length - 1 ' *** DataRow

                If NTSCInt(drTest(nCont).Item("sc_conto")) = 0 Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788042725478, _
                                                                        "Riga numero |" _
                                                                        & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                        & "| - Il codice conto è obbligatorio.")))


                    Return False
                End If

                If Not CStr(drTest(nCont).Item("sc_origine")).Equals(ORIGINE_PROPOSTE_ORDINE) Then

                    If NTSCInt(drTest(nCont).Item("sc_codstpg")) = 0 Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788067259083, _
                                                                            "Riga numero |" _
                                                                            & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                            & "| - Il codice sottotipo pagamento è obbligatorio.")))


                        Return False
                    End If


                End If


                If NTSCDate(drTest(nCont).Item("sc_datsca")).Equals(NTSCDate(DEFAULT_DATE)) Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495788090230038, _
                                                                        "Riga numero |" _
                                                                        & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                        & "| - La data di scadenza è obbligatoria.")))


                    Return False
                End If

                ' sc_importo is the signed value derived by the AfterColUpdate handlers, so this
                ' fails whenever sc_importoda was never set, for example when only a currency
                ' amount was entered without a rate.
                If NTSCDec(drTest(nCont).Item("sc_importo")) = 0 Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495787802702438, _
                                                                        "Riga numero |" _
                                                                        & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                        & "| - L'importo è obbligatorio.")))
                    Return False
                End If

                If NTSCDate(drTest(nCont).Item("sc_datdoc")).Equals(NTSCDate(DEFAULT_DATE)) Then

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129639159155565175, _
                                                                        "Riga numero |" _
                                                                        & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                        & "| - La data del documento è obbligatoria.")))
                    Return False

                End If

                ' The checks on partita year, number and installment apply only to origins other
                ' than X and Z, such as O or S.
                If Not (CStr(drTest(nCont).Item("sc_origine")).Equals(ORIGINE_MANUALE) OrElse CStr(drTest(nCont).Item("sc_origine")).Equals(ORIGINE_PROPOSTE_ORDINE)) Then
                    If NTSCInt(drTest(nCont).Item("sc_annpar")) = 0 Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495787736289813, _
                                                                            "Riga numero |" _
                                                                            & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                            & "| - L'anno partita è obbligatorio.")))
                        Return False
                    End If

                    If NTSCInt(drTest(nCont).Item("sc_numpar")) = 0 Then

                        ' MSG_NOYES asks the client for confirmation, and the answer comes back in
                        ' RetValue of this same event object, which is why the event is kept in ev
                        ' instead of being created inline.
                        ev = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129495787755041613, _
                                                                   "Riga numero |" _
                                                                   & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                   & "| - Confermi scadenza con numero partita uguale a 0?"))
                        Me.ThrowRemoteEvent(ev)

                        ' Any answer other than exactly "NO" continues with the remaining checks.
                        If ev.RetValue = "NO" Then
                            Return False
                        End If

                    End If

                    If NTSCInt(drTest(nCont).Item("sc_numrata")) = 0 Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129495787697223563, _
                                                                            "Riga numero |" _
                                                                            & NTSCStr(drTest(nCont).Item("sc_progr")) _
                                                                            & "| - Il numero di rata è obbligatorio.")))

                        Return False
                    End If

                End If

                'Setta la scadenza originaria con il valore di quella attuale se non è stato fatto dall'utente 
                If drTest(nCont).RowState = DataRowState.Added Then
                    ' For a newly added row, the original due date is always overwritten with the
                    ' current due date. For other rows, it is copied only while it still holds
                    ' DEFAULT_DATE.
                    drTest(nCont).Item("sc_datscadorig") = NTSCDate(drTest(nCont).Item("sc_datsca"))
                End If

                If NTSCDate(drTest(nCont).Item("sc_datscadorig")).Equals(NTSCDate(DEFAULT_DATE)) Then
                    drTest(nCont).Item("sc_datscadorig") = NTSCDate(drTest(nCont).Item("sc_datsca"))
                End If

                'Setta la data prevista di incasso/pagamento se il programmatore non l'ha impostata
                If NTSCDate(drTest(nCont).Item("sc_dtprevip")).Equals(NTSCDate(DEFAULT_DATE)) Then
                    ' The expected collection or payment date is computed from sign, account,
                    ' payment subtype and due date while it is still unset. For a modified row it
                    ' is recomputed even when already set, so a hand-set value on an existing row
                    ' is replaced, while one set on a new row is kept.
                    drTest(nCont).Item("sc_dtprevip") = Me.oCldScec.GetDataPrevistaIncPag(strDittaCorrente, NTSCStr(drTest(nCont).Item("sc_darave")), NTSCInt(drTest(nCont).Item("sc_conto")), NTSCInt(drTest(nCont).Item("sc_codstpg")), NTSCDate(drTest(nCont).Item("sc_datsca")))
                ElseIf drTest(nCont).RowState = DataRowState.Modified Then
                    drTest(nCont).Item("sc_dtprevip") = Me.oCldScec.GetDataPrevistaIncPag(strDittaCorrente, NTSCStr(drTest(nCont).Item("sc_darave")), NTSCInt(drTest(nCont).Item("sc_conto")), NTSCInt(drTest(nCont).Item("sc_codstpg")), NTSCDate(drTest(nCont).Item("sc_datsca")))
                End If

            Next

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' After the base restore, InitVars resets the header currency and integration flag to 0 and
    ''' "N", whatever the restored rows contain.
    ''' </summary>
    Public Overrides Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try

            MyBase.Ripristina(nRow, strFilter)

            ' *** Ripristina gli oggetti ausiliari con i valori della riga corrente
            Call InitVars()

        Catch er As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(er, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(er, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True

    End Function

#End Region
    ''' <summary>
    ''' Binds the PERIOD_ codes to translated labels; the stored code is what
    ''' CalcolaScadenzeDaParametri receives as strPeriodicita.
    ''' </summary>
    Public Overridable Sub SetPeriodicita()

        Try
            Me.dttPeriodicita.Columns.Add("cod", GetType(String))
            Me.dttPeriodicita.Columns.Add("val", GetType(String))

            Me.dttPeriodicita.Rows.Add(New Object() {PERIOD_MENSILE, oApp.Tr(Me, 129301527798095703, "Mensile")})
            Me.dttPeriodicita.Rows.Add(New Object() {PERIOD_BIMESTRALE, oApp.Tr(Me, 129301527818095703, "Bimestrale")})
            Me.dttPeriodicita.Rows.Add(New Object() {PERIOD_TRIMESTRALE, oApp.Tr(Me, 129301527831855469, "Trimestrale")})
            Me.dttPeriodicita.Rows.Add(New Object() {PERIOD_SEMESTRALE, oApp.Tr(Me, 129501884320993747, "Semestrale")})
            Me.dttPeriodicita.Rows.Add(New Object() {PERIOD_ANNUALE, oApp.Tr(Me, 129501884588191507, "Annuale")})

            Me.dttPeriodicita.AcceptChanges()
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try
    End Sub
    ''' <summary>
    ''' Valida il codice pagamento dopo averlo acquisito dal transazionale
    ''' </summary>
    ''' <param name="iCodpaga">Contiene il codice pagamento da validare</param>
    ''' <param name="dttCodpaga">Contiene il datatable valorizzato se il codice è valido, altrimenti contiene null</param>
    ''' <returns>True o False a seconda che il codice esista o meno, a valore indipendente mi setta il datatable</returns>
    Public Overridable Function ValidaCodpaga(ByVal iCodpaga As Integer, ByRef dttCodpaga As DataTable) As Boolean

        ' Returns True only when ValCodiceDb accepts the code in TABPAGA. The table passed ByRef
        ' is handed on to the lookup, so on success the caller reads the payment record from its
        ' first row, as SalvaScadenzeConCodpaga does. An exception that is reported instead of
        ' rethrown also gives False.
        Try

            If Not Me.ocldBase.ValCodiceDb(CStr(iCodpaga), "", "TABPAGA", "N", "", dttCodpaga) Then
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        ValidaCodpaga = True
    End Function
    ''' <summary>
    ''' Valida il codice sottotipo pagamento dopo averlo acquisito dal transazionale
    ''' </summary>
    ''' <param name="iCodstpg">Contiene il codice sottotipo pagamento da validare</param>
    ''' <param name="dttCodstpg">Contiene il datatable valorizzato se il codice è valido, altrimenti contiene null</param>
    ''' <returns>True o False a seconda che il codice esista o meno, a valore indipendente mi setta il datatable</returns>
    Public Overridable Function ValidaCodstpg(ByVal iCodstpg As Integer, ByRef dttCodstpg As DataTable) As Boolean

        ' Same as ValidaCodpaga, but for subtype codes in TABSTPG.
        Try

            If Not Me.ocldBase.ValCodiceDb(CStr(iCodstpg), "", "TABSTPG", "N", "", dttCodstpg) Then
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        ValidaCodstpg = True
    End Function
    ''' <summary>
    ''' Valida il conto dopo averlo acquisito dal transazionale
    ''' </summary>
    ''' <param name="iConto">Contiene il conto da validare</param>
    ''' <returns>True o False a seconda che il codice esista o meno, a valore indipendente mi setta il datatable</returns>
    Public Overridable Function ValidaConto(ByVal iConto As Integer, ByRef dttConto As DataTable) As Boolean

        ' Unlike the two checks above, this lookup passes strDittaCorrente, so LeggiDatiDitta must
        ' have selected the company first.
        Try

            If Not Me.ocldBase.ValCodiceDb(CStr(iConto), Me.strDittaCorrente, "ANAGRA", "N", "", dttConto) Then
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        ValidaConto = True
    End Function
    ''' <summary>
    ''' Calcolo delle date di scadenza
    ''' </summary>
    ''' <param name="nCodpaga">codice pagamento presente in anagrafica</param>
    ''' <param name="strData">data da cui partire per fare il calcolo</param>
    ''' <param name="dTotdoc">importo totale del documento</param>
    ''' <param name="dttScad">datatable che contiene i valori delle date di scadenza</param>
    Public Overridable Function CalcolaScadenzeDaCodpaga(ByVal nCodpaga As Integer, ByVal strData As String, ByVal dTotdoc As Decimal, ByRef dttScad As DataTable) As Boolean

        ' CalcolaScad of the CLELBMENU object splits dTotdoc according to payment code nCodpaga
        ' from date strData; the currency totals, VAT and expenses are passed as zero. For a
        ' returned count n, entries 1 to n of the date, amount and nArr arrays become installments
        ' 1 to n in a new table from PrepareDttScad, with nArr giving each installment's payment
        ' type. A non-empty error text is reported without stopping the method, and a count of 0
        ' returns False with dttScad unchanged.
        Dim dr As DataRow = Nothing
        Dim nContatore As Integer
        Dim nArr() As Integer
        Dim oParamScad As New CLELBMENU.ParamCalcScad
        Dim nNumscad As Integer = 0
        Dim strError As String = ""

        ' ReDim nArr(120) gives indexes 0 to 120, and the loop below reads from index 1, so
        ' indexes above 120 are out of range.
        ReDim nArr(120)

        Try
            oParamScad.nCodpaga = nCodpaga
            oParamScad.strDatrif = strData
            oParamScad.dTotfat = dTotdoc
            oParamScad.dTotfatval = Decimal.Zero
            oParamScad.dIva = Decimal.Zero
            oParamScad.dIvaval = Decimal.Zero
            oParamScad.dSpese = Decimal.Zero
            oParamScad.dSpeseval = Decimal.Zero

            ' oCleComm must be a CLELBMENU; otherwise CType throws InvalidCastException, which is
            ' handled like other errors.
            nNumscad = CType(oCleComm, CLELBMENU).CalcolaScad(strDittaCorrente, oParamScad.nCodpaga, oParamScad.strDatrif, _
                                                              oParamScad.dTotfat, oParamScad.dTotfatval, _
                                                              oParamScad.dIva, oParamScad.dIvaval, _
                                                              oParamScad.dSpese, oParamScad.dSpeseval, _
                                                              oParamScad.strDatsca, oParamScad.dImpsca, _
                                                              oParamScad.dImpscaval, nArr, strError, 0, 0)

            If strError <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strError))
            End If

            If nNumscad > 0 Then

                dttScad = PrepareDttScad()

                For nContatore = 1 To nNumscad
                    dr = dttScad.NewRow

                    dr.Item("xx_numrata") = nContatore
                    dr.Item("xx_importoda") = oParamScad.dImpsca(nContatore)
                    dr.Item("xx_tippaga") = nArr(nContatore)
                    dr.Item("xx_datsca") = NTSCDate(oParamScad.strDatsca(nContatore))

                    dttScad.Rows.Add(dr)
                Next
            Else
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Calcolo delle scadenze senza codice pagamento
    ''' </summary>
    ''' <param name="dDataRef">data di riferimento</param>
    ''' <param name="dImportoRata">importo della rata</param>
    ''' <param name="iNumerorate">numero delle rate da calcolare</param>
    ''' <param name="strPeriodicita">periodicità delle rate</param>
    ''' <param name="iGiornoDelMese">giorno che identifica la rata</param>
    ''' <param name="iTipoPagamento">tipo di pagamento</param>
    ''' <param name="dttScad">tabella che contiene i valori delle date di scadenza</param>
    Public Overridable Function CalcolaScadenzeDaParametri(ByVal dDataRef As Date, ByVal dImportoRata As Decimal, ByVal iNumerorate As Integer, ByVal strPeriodicita As String, ByVal iGiornoDelMese As Integer, ByVal iTipoPagamento As Integer, ByRef dttScad As DataTable) As Boolean
        ' Builds iNumerorate equal installments of dImportoRata without a payment code, each on
        ' day iGiornoDelMese and each iMesispost months after the previous one. Example: reference
        ' day 15, day 10, periodicity T, 3 installments. Since 10 is before 15, the first
        ' installment falls on the 10th of the following month and the others three and six months
        ' later, all with type iTipoPagamento. A zero or negative iNumerorate gives an empty table
        ' and True.
        Dim iMesispost As Integer = 0
        Dim dDatascad As Date = Nothing
        Dim iMesecorrente, iGiornoCorrente As Integer
        iMesecorrente = 0 : iGiornoCorrente = 0
        Dim bForzagiorni31 As Boolean = False
        Dim dr As DataRow = Nothing
        Try
            'Imposta a true la variabile dopo aver verificato che il pagamento è fisso e fatto a fine mese
            If iGiornoDelMese = 31 Then
                ' Day 31 means the last day of the month for every installment. Each date is
                ' rebuilt from its month, so AddMonths clamping does not carry over. From 31
                ' January, AddMonths(1) lands on 28 or 29 February, which is already the last day.
                ' The next step lands on 28 or 29 March and is pushed to 31 March.
                bForzagiorni31 = True
            End If

            'Imposta il valore da sommare per l'incremento delle scadenze successive a quella calcolata sulla base di generazione
            Select Case strPeriodicita
                ' An unknown periodicity leaves the step at 0, so every installment gets the same
                ' date.
                Case PERIOD_MENSILE
                    iMesispost = 1
                Case PERIOD_BIMESTRALE
                    iMesispost = 2
                Case PERIOD_TRIMESTRALE
                    iMesispost = 3
                Case PERIOD_SEMESTRALE
                    iMesispost = 6
                Case PERIOD_ANNUALE
                    iMesispost = 12
            End Select

            iGiornoCorrente = dDataRef.Day

            'Recupera il giorno del mese della data in cui si generano le scadenze per verificare se incrementare di 1 l'iniziale della data di partenza per la generazione
            If iGiornoDelMese < iGiornoCorrente Then
                ' A day already past in the reference month moves the first installment to the
                ' next month; a day equal to or later than the reference day keeps it in the same
                ' month.
                dDatascad = dDataRef.AddMonths(1)
            Else
                dDatascad = dDataRef
            End If

            dttScad = PrepareDttScad()

            For index As Integer = 0 To iNumerorate - 1
                If bForzagiorni31 Then
                    dDatascad = New Date(dDatascad.Year, dDatascad.Month, Date.DaysInMonth(dDatascad.Year, dDatascad.Month))
                Else
                    ' For day 28, 29 or 30, February uses its own last day, 28 or 29, so New Date
                    ' is never asked for 30 February; every other month has at least 30 days. A
                    ' day outside 1 to 31 makes New Date throw, which is reported and returns
                    ' False.
                    If dDatascad.Month = 2 AndAlso iGiornoDelMese >= 28 Then
                        dDatascad = New Date(dDatascad.Year, dDatascad.Month, Date.DaysInMonth(dDatascad.Year, dDatascad.Month))
                    Else
                        dDatascad = New Date(dDatascad.Year, dDatascad.Month, iGiornoDelMese)
                    End If
                End If
                dr = dttScad.NewRow
                dr.Item("xx_numrata") = index + 1
                dr.Item("xx_importoda") = dImportoRata
                dr.Item("xx_tippaga") = iTipoPagamento
                dr.Item("xx_datsca") = dDatascad
                dttScad.Rows.Add(dr)

                dDatascad = dDatascad.AddMonths(iMesispost)
            Next

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Schema of the installment table shared by both calculators and read by
    ''' SalvaScadenzeConCodpaga. xx_datsca is a String column, so the dates placed in it are held as
    ''' text.
    ''' </summary>
    Public Overridable Function PrepareDttScad() As DataTable
        Dim dttScad As DataTable = Nothing

        Try
            dttScad = New DataTable
            dttScad.Columns.Add("xx_numrata", GetType(Integer))
            dttScad.Columns.Add("xx_datsca", GetType(String))
            dttScad.Columns.Add("xx_importoda", GetType(Decimal))
            dttScad.Columns.Add("xx_tippaga", GetType(Integer))

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        End Try

        Return dttScad
    End Function
    ''' <summary>
    ''' Salva le scadenze nella tabella partita e nella tabella gestione scadenziario
    ''' </summary>
    ''' <param name="dttScad">contiene i valori delle date di scadenza dopo il tasto calcola</param>
    ''' <param name="iIdRiga">identifica la riga di testata del partitario</param>
    ''' <param name="strSegno">identifica se avere o dare</param>
    ''' <param name="iConto">identifica il conto del piano dei conti</param>
    ''' <param name="iCodstpg">identifica il sottotipo di pagamento</param>
    ''' <param name="iCodpaga">identifica il tipo di pagamento, facoltativo</param>
    Public Overridable Function SalvaScadenzeConCodpaga(ByVal dttScad As DataTable, ByVal iIdRiga As Integer, ByVal strSegno As String, ByVal iConto As Integer, ByVal iCodstpg As Integer, ByVal iCodpaga As Integer) As Boolean
        ' Splits the existing SCADENEC row whose sc_progr is iIdRiga into the installments of
        ' dttScad. Installment 1 overwrites that row, and every further installment becomes a new
        ' row that copies the remaining columns from a snapshot of the original. Example: three
        ' installments leave the original row as installment 1 and add two rows, then Salva(False)
        ' saves. All the rows get the account, subtype, payment and rating descriptions. False
        ' comes back with a message if a row cannot be set, if Salva fails, or after a reported
        ' exception.
        Dim drToAdd As DataRow = Nothing
        Dim drResult As DataRow = Nothing
        Dim list As New List(Of DataRow)
        Dim dttScadOrig As DataTable = Nothing
        Dim dttScadenec As New DataTable
        Dim dttSottotipoPag As New DataTable
        Dim dttTipoPag As New DataTable
        Dim strDescconto As String = ""
        Dim strDessottotipopag As String = ""
        Dim strDestipopag As String = ""
        Dim strDesnota As String
        Dim strVfdeval As String : Dim strVfdedes As String

        Try
            ' Descriptions come from row 0 of each filled table; if a lookup leaves its table
            ' empty, reading row 0 throws and the method ends through the Catch with False.
            Me.ValidaConto(iConto, dttScadenec) 'Valida il codice conto
            strDescconto = NTSCStr(dttScadenec.Rows(0).Item("an_descr1")) 'Descrizione conto

            Me.ValidaCodstpg(iCodstpg, dttSottotipoPag) 'Valida il codice sottotipo pagamento

            strDessottotipopag = NTSCStr(dttSottotipoPag.Rows(0).Item("tb_desstpg")) 'Descrizione sottotipo pagamento

            ' With iCodpaga 0, as SalvaScadenze passes, no payment lookup is done and xx_codpaga
            ' ends up empty.
            If iCodpaga <> 0 Then
                Me.ValidaCodpaga(iCodpaga, dttTipoPag) 'Valida il tipo di pagamento
                strDestipopag = NTSCStr(dttTipoPag.Rows(0).Item("tb_despaga")) 'Descrizione tipo di pagamento
            End If

            'Setta la nota autorizzativa
            strDesnota = ""
            ' Same rating codes as in BeforeColUpdate_sc_conto, but here the labels are translated
            ' through oApp.Tr.
            Select Case NTSCStr(dttScadenec.Rows(0).Item("an_trating"))
                Case "1"
                    strDesnota = oApp.Tr(Me, 130915423820440541, "Inderogabile")
                Case "2"
                    strDesnota = oApp.Tr(Me, 130915423988268795, "Certo")
                Case "3"
                    strDesnota = oApp.Tr(Me, 130915424021724353, "Incerto")
                Case "4"
                    strDesnota = oApp.Tr(Me, 130915424003475367, "Inattendibile")
                Case Else
                    strDesnota = oApp.Tr(Me, 130915424041715494, "Non Gestito")
            End Select

            'Ricerca e validazione forn.da eliminare
            Dim dttRecupera As New DataTable
            ' The TABVFDE code and its description are filled only when the lookup returns a row;
            ' otherwise both stay empty.
            Call Me.oCldScec.ValCodiceDb(NTSCStr(dttScadenec.Rows(0).Item("an_codvfde")), Me.strDittaCorrente, "TABVFDE", "N", "", dttRecupera)
            strVfdeval = "" : strVfdedes = ""
            If dttRecupera.Rows.Count > 0 Then
                strVfdeval = NTSCStr(dttRecupera.Rows(0).Item("tb_codvfde"))
                strVfdedes = NTSCStr(dttRecupera.Rows(0).Item("tb_desvfde"))
            End If

            ' Select(...)(0) needs the row to exist; with no match it throws inside the Try and
            ' the method returns False. Clone plus ImportRow keeps a detached copy of the original
            ' values, because drResult is overwritten first and the new rows must still copy from
            ' the untouched original.
            drResult = Me.dsShared.Tables("SCADENEC").Select("sc_progr = " & iIdRiga)(0)
            dttScadOrig = Me.dsShared.Tables("SCADENEC").Clone()
            dttScadOrig.ImportRow(drResult)
            ' drResult is already in the shared table, so each assignment made by
            ' SetScadenzaConCodpaga passes through BeforeColUpdate and AfterColUpdate, which look
            ' the codes up again and derive sc_importo and sc_impval.
            If Me.SetScadenzaConCodpaga(drResult, dttScad.Rows(0), strSegno, iConto, iCodstpg, iCodpaga, dttScadOrig.Rows(0)) Then
                drResult.Item("xx_conto") = strDescconto
                drResult.Item("xx_codstpg") = strDessottotipopag
                drResult.Item("xx_codpaga") = strDestipopag
                drResult.Item("xx_trating") = strDesnota
                drResult.Item("xx_codvfde") = strVfdeval
                drResult.Item("xx_desvfde") = strVfdedes
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129506397787015892, "Le scadenze non sono state salvate.")))

                Return False
            End If

            ' Starts at index 1 because installment 0 has gone into the existing row above.
            For nCont As Integer = 1 To dttScad.Rows.Count - 1
                drToAdd = dttScad.Rows(nCont)
                drResult = Me.dsShared.Tables("SCADENEC").NewRow()
                If Me.SetScadenzaConCodpaga(drResult, drToAdd, strSegno, iConto, iCodstpg, iCodpaga, dttScadOrig.Rows(0)) Then
                    list.Add(drResult)
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129506397787015891, "Le scadenze non sono state salvate.")))

                    Return False
                End If
            Next

            ' New rows join the table only after all of them have been built, so a failure while
            ' building leaves no partial set of new rows, although the original row has already
            ' been changed by then.
            For Each dr As DataRow In list
                dr.Item("xx_conto") = strDescconto
                dr.Item("xx_codstpg") = strDessottotipopag
                dr.Item("xx_codpaga") = strDestipopag
                dr.Item("xx_trating") = strDesnota
                dr.Item("xx_codvfde") = strVfdeval
                dr.Item("xx_desvfde") = strVfdedes

                Me.dsShared.Tables("SCADENEC").Rows.Add(dr)
            Next

            ' If Salva fails, the method returns False and the added rows stay in dsShared.
            If Not Me.Salva(False) Then Return False

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Setta i vari campi della tabella di gestione scadenza con i valori del partitario 
    ''' </summary>
    Public Overridable Function SetScadenzaConCodpaga(ByVal dtrDsShared As DataRow, ByVal dtrScad As DataRow, ByVal strSegno As String, ByVal iConto As Integer, ByVal iCodstpg As Integer, ByVal iCodpaga As Integer, ByVal dtrScadOrig As DataRow) As Boolean
        ' Writes one installment into dtrDsShared. It sets number, due date (also as original due
        ' date), entered amount, payment type, sign, account and payment codes, origin X, the
        ' expected date from GetDataPrevistaIncPag, and "S" in xx_selriga. Every other column is
        ' copied from dtrScadOrig.
        Try
            dtrDsShared.Item("sc_numrata") = dtrScad.Item("xx_numrata")
            dtrDsShared.Item("sc_datsca") = dtrScad.Item("xx_datsca")
            dtrDsShared.Item("sc_datscadorig") = dtrScad.Item("xx_datsca")
            dtrDsShared.Item("sc_importoda") = dtrScad.Item("xx_importoda")
            dtrDsShared.Item("sc_tippaga") = dtrScad.Item("xx_tippaga")
            dtrDsShared.Item("sc_darave") = strSegno
            dtrDsShared.Item("sc_conto") = iConto
            dtrDsShared.Item("sc_codpaga") = iCodpaga
            dtrDsShared.Item("sc_codstpg") = iCodstpg
            dtrDsShared.Item("sc_origine") = ORIGINE_MANUALE
            dtrDsShared.Item("sc_dtprevip") = Me.oCldScec.GetDataPrevistaIncPag(strDittaCorrente, strSegno, iConto, iCodstpg, NTSCDate(dtrScad.Item("xx_datsca")))
            dtrDsShared.Item("xx_selriga") = "S"

            'Setta il resto dei campi
            For Each dcCampo As DataColumn In dtrDsShared.Table.Columns
                ' Columns in this list are not copied. They are the ones set just above;
                ' sc_importo and sc_impval, which the AfterColUpdate handlers derive from
                ' sc_importoda and sc_darave; and sc_progr, sc_integr and sc_codvalu, so a new row
                ' does not take over the original's progressive, integration flag or currency.
                Select Case dcCampo.ColumnName
                    Case "sc_progr", _
                         "sc_integr", _
                         "sc_codvalu", _
                         "sc_numrata", _
                         "sc_datsca", _
                         "sc_datscadorig", _
                         "sc_importoda", _
                         "sc_tippaga", _
                         "sc_darave", _
                         "sc_conto", _
                         "sc_codpaga", _
                         "sc_codstpg", _
                         "sc_origine", _
                         "sc_dtprevip", _
                         "xx_selriga", _
                         "sc_importo", _
                         "sc_impval" : Continue For
                    Case Else
                        dtrDsShared.Item(dcCampo.ColumnName) = dtrScadOrig.Item(dcCampo.ColumnName)
                End Select
            Next

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Salva le scadenze nella tabella partita e nella tabella gestione scadenziario
    ''' </summary>
    ''' <param name="dttScad">contiene i valori delle date di scadenza dopo il tasto calcola</param>
    ''' <param name="iIdRiga">identifica la riga di testata del partitario</param>
    ''' <param name="strSegno">identifica se avere o dare</param>
    ''' <param name="iConto">identifica il conto del piano dei conti</param>
    ''' <param name="iCodstpg">identifica il sottotipo di pagamento</param>
    Public Overridable Function SalvaScadenze(ByVal dttScad As DataTable, ByVal iIdRiga As Integer, ByVal strSegno As String, ByVal iConto As Integer, ByVal iCodstpg As Integer) As Boolean
        Dim drToAdd As DataRow = Nothing
        Dim drResult As DataRow = Nothing
        Dim list As New List(Of DataRow)

        Try
            ' Same as SalvaScadenzeConCodpaga with payment code 0: CType(Nothing, Integer) is 0,
            ' so no payment lookup is done and sc_codpaga is written as 0.
            If Not SalvaScadenzeConCodpaga(dttScad, iIdRiga, strSegno, iConto, iCodstpg, CType(Nothing, Integer)) Then
                Return False
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' forse non serve più
    ''' </summary>
    Public Overridable Function SetScadenza(ByVal dtrDsShared As DataRow, ByVal dtrScad As DataRow, ByVal strSegno As String, ByVal iConto As Integer, ByVal iCodstpg As Integer) As Boolean
        Try
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Checks the authorisation-note code in TABNAUT without asking for its record or description,
    ''' and returns True only when the lookup succeeds.
    ''' </summary>
    Public Overridable Function ValidaNotaAutoriz(ByVal iCodnaut As Integer) As Boolean

        Try

            If Not Me.ocldBase.ValCodiceDb(CStr(iCodnaut), "", "TABNAUT", "N", "", Nothing) Then
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            Return False
        End Try

        Return True
    End Function
End Class
