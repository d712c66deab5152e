' Imports customers, their alternate destinations and customer commitments (document type "R")
' from a transit database into the Business company tables, one firm at a time. Importa drives a
' run: TestPreImporta keeps in dctDatiDitta only the transit firms that exist in Business, have
' valid required options and a usable CRM setup, and builds the per-firm option table;
' ImportaDatiEsterni then runs ImportaAnagrax, ImportaDestdivx and ImportaImpegni for each kept
' firm. Each step selects rows flagged xx_sel='S', validates them, writes through oCldImpo
' (commitments through the document entity oCleGsor), flags the transit row and adds counts to a
' summary and details to a log. Init must precede InitExt, and both must precede Importa.
Imports SytaVan.CLN__STD
Imports System.Text

Public Class CLEECIMPO
    Inherits CLE__BASN

    ''' <summary>
    ''' Backing fields of the six read-only Moduli properties below; nothing in this class assigns
    ''' them, so each property returns its initializer value, which is zero for all but ModuliSup_P.
    ''' </summary>
    Private Moduli_P As Integer = 0
    Private ModuliExt_P As Integer = 0

    Private ModuliSup_P As Integer = 4194304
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

#Region "Dichiarazioni privati"
    ' --- Costanti per le opzioni
    Public Const OPZIONE_MASTRO As String = "MastroCliente"
    ''' <summary>
    ''' These names are both the rp_nomprop keys searched in the Business options table and the
    ''' bus_opnome values of the per-firm option table built by CreaCorrispondenzaOpzioniDitta.
    ''' SetListOpzioniObbligatori adds the first three to lstOpzioni; the TCO season name is added
    ''' by InitExt, and only when oCleGsor.bModTCO is set.
    ''' </summary>
    Public Const OPZIONE_SERIE_IC As String = "SerieImpegno"
    Public Const OPZIONE_TIPOBF_IC As String = "TipoBFImpegno"
    Public Const OPZIONE_STAGIONE_TCO_IMPEGNO As String = "StagioneTCOImpegno"

    ' --- File di log
    Public Const LOG_FILE As String = "BSECIMPO"

    ' --- Proprieta
    Public oCldImpo As CLDECIMPO = Nothing
    ''' <summary>
    ''' Document entity created in InitExt. ImportaImpegno uses it to open, fill and save each
    ''' commitment, its RemoteEvent messages are routed into strbTmp, and its bModTCO flag decides
    ''' whether the TCO season option and the row size are required.
    ''' </summary>
    Public oCleGsor As CLEORGSOR = Nothing

    ''' <summary>
    ''' Keyed by firm code; each value is the TABANAZ table returned for that firm, extended with an
    ''' xx_buscrm column. ControllaPresenzaDitte fills it, ValidaOpzioni and ControllaCRMsuDitta
    ''' remove firms that fail, and every import loop runs only over the keys left. Being a field,
    ''' its entries persist between calls to Importa, and a key already present is not added again.
    ''' </summary>
    Public dctDatiDitta As New Dictionary(Of String, DataTable)() ' Contiene i dati specifici di ogni ditta
    ''' <summary>
    ''' CercaOpzioni requires every name in this list, and CreaCorrispondenzaOpzioniDitta writes one
    ''' option row per name, so a name added after TestPreImporta would leave firms without a value
    ''' for it. Add appends without a duplicate check.
    ''' </summary>
    Public lstOpzioni As New List(Of String)() ' Contiene la lista delle opzioni obbligatorie per ogni ditta
    ''' <summary>
    ''' Maps a Business customer account number to the destination codes already used for it.
    ''' ImportaDestdivx seeds each list from existing destinations and appends every code it
    ''' allocates, so GetCoddest does not offer the same code twice for one account. The key is the
    ''' account alone, not account plus firm, and nothing in this class clears the map.
    ''' </summary>
    Public dctDestPerConto As New Dictionary(Of Integer, List(Of Integer))
    ''' <summary>
    ''' Filled with 101 to 104 by SetListDestRiservate; GetCoddest skips these codes for every
    ''' account.
    ''' </summary>
    Public lstDestRiservate As New List(Of Integer) ' Contiene la lista dei codici destinazione riservati, validi per tutti i conti cliente

    ''' <summary>
    ''' Refers to the current commitment's log only while ImportaImpegno runs (its Finally sets it
    ''' back to Nothing); GestisciEventiEntityimpc appends oCleGsor event messages to it.
    ''' </summary>
    Public strbTmp As StringBuilder = Nothing

    Public strLogFileDir As String = ""
    ''' <summary>
    ''' Stays empty unless SetDefaultCRMUser finds a CRM-enabled operator. While it is blank,
    ''' ControllaCRMsuDitta drops every firm with an active CRM module; otherwise it is handed to
    ''' the lead-creating import calls.
    ''' </summary>
    Public strDefaultUserCrm As String = ""

    ''' <summary>
    ''' Set by LeggiOpzioni; while it is False, GeneraDoc_Corpo forces all six row discounts to
    ''' zero.
    ''' </summary>
    Public bApplicaScontiBusiness As Boolean = False ' Indica se gli sconti verranno riletti dalle classi di sconto
    ''' <summary>
    ''' Set by LeggiOpzioni and read by GeneraDoc_Corpo only for transit rows whose price is zero.
    ''' </summary>
    Public bApplicaPrezziBusiness As Boolean = False ' Indica se i prezzi verranno riletti ut offerti della stagione

    ''' <summary>
    ''' True unless the setting reads as zero, because the default passed for it is "-1"; when True
    ''' each row's packages are set equal to its quantity, otherwise to zero.
    ''' </summary>
    Public bSetColliUgualiAQta As Boolean = False ' Indica se i colli hanno lo stesso valore della quantita nelle righe
    '----------------
    Public ReadOnly Property LOG_FILE_DIR() As String
        Get
            ' Filled in Init from oApp.Dir; ScriviLog writes into this folder and
            ' GetFilenameUltimoLog scans it.
            Return strLogFileDir
        End Get
    End Property

    ''' <summary>
    ''' Lazily loaded backing field: the property below queries oCldImpo only on first access and
    ''' reuses the table for the rest of the object's life. CalcolaSpesaTestataConOSenzaIVA reads
    ''' only its first row, so the table needs at least one row whenever VAT has to be removed from
    ''' an expense.
    ''' </summary>
    Public _dttIvaRimborsoSpese As DataTable = Nothing
    Public ReadOnly Property dttIvaRimborsoSpese() As DataTable
        Get
            If _dttIvaRimborsoSpese Is Nothing Then
                ' Carica solo se serve
                _dttIvaRimborsoSpese = oCldImpo.GetIVARimborsoSpeseDaPersVendite()
            End If
            Return _dttIvaRimborsoSpese
        End Get
    End Property

    '----------------

#End Region

#Region "Metodi pubblici"
    ''' <summary>
    ''' Order matters: the data-layer name is switched before MyBase.Init, oCldImpo is taken from
    ''' ocldBase only after the base initialisation, and options, reserved destination codes and the
    ''' log folder are set last. It returns True whenever no exception escapes; InitExt must still
    ''' be called to create oCleGsor.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                                ByVal strTabella As String, ByVal bRemoting As Boolean, _
                                                ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Only the base default name is replaced, so a derived class that already set its own
        ' strNomeDal keeps it.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDECIMPO"

        MyBase.Init(App, oScriptEngine, _
                    oCleLbmenu, strTabella, bRemoting, _
                    strRemoteServer, strRemotePort)

        ' Implicit conversion: ocldBase must really be a CLDECIMPO instance, otherwise this
        ' assignment throws.
        oCldImpo = ocldBase

        oCldImpo.Init(oApp)

        ' Each of these three calls appends to lists held in fields, so calling Init twice on the
        ' same object duplicates the entries in lstOpzioni and lstDestRiservate.
        LeggiOpzioni()
        SetListOpzioniObbligatori()
        SetListDestRiservate()

        strLogFileDir = oApp.Dir

        Return True

    End Function

    ''' <summary>
    ''' Each flag is the setting text passed through Val and compared with zero, so "0", blank or
    ''' non-numeric text gives False and any other number gives True.
    ''' </summary>
    Public Overridable Sub LeggiOpzioni()

        Try

            bApplicaScontiBusiness = Not (Val(ocldBase.GetSettingBus(LOG_FILE, "OPZIONI", ".", "RileggiScontiRiga", "0", " ", "0")) = 0)
            bApplicaPrezziBusiness = Not (Val(ocldBase.GetSettingBus(LOG_FILE, "OPZIONI", ".", "RileggiPrezziRiga", "0", " ", "0")) = 0)
            ' With the default values passed here, RileggiScontiRiga "0" → Val 0 → False, while
            ' SetColliUgualiAQta "-1" → Val -1 → True.
            bSetColliUgualiAQta = Not (Val(ocldBase.GetSettingBus(LOG_FILE, "OPZIONI", ".", "SetColliUgualiAQta", "-1", " ", "-1")) = 0)

        Catch Err As Exception

            ' Error pattern used by every member: GestErrorCallThrow decides whether the error is
            ' rethrown as an NTSException; otherwise it is only raised as a remote event and
            ' execution continues after the Try block.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Reads the default CRM user name from the BS--CLIE settings, with "Admin" as fallback, and
    ''' keeps it only when ValCodiceDb finds that operator in OPERAT and its OpIscrmus is "S". In
    ''' every other case strDefaultUserCrm keeps its previous value, empty on a fresh object.
    ''' </summary>
    Public Overridable Sub SetDefaultCRMUser()

        ' Questo messo in un metodo a se per poter sovrascrivere e scegliere delle politiche di default differenti.

        Dim dttUtenteCrm As New DataTable
        Dim strUtenteDefault As String = ""

        Try

            strUtenteDefault = ocldBase.GetSettingBus("BS--CLIE", "OPZIONI", ".", "UtentePredefinitoCrm", "Admin", " ", "Admin")

            If ocldBase.ValCodiceDb(strUtenteDefault, "", "OPERAT", "S", dttOut:=dttUtenteCrm) _
                    AndAlso Not dttUtenteCrm Is Nothing _
                    AndAlso dttUtenteCrm.Rows.Count > 0 Then

                If NTSCStr(dttUtenteCrm.Rows(0)("OpIscrmus")) = "S" Then strDefaultUserCrm = strUtenteDefault

            End If

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Must run after Init. It resolves the default CRM user, loads the CLEORGSOR entity from the
    ''' BECECIMPO library, subscribes to its events and initialises it; a False from either
    ''' initialisation returns False. The TCO season option joins lstOpzioni only here, so
    ''' TestPreImporta checks it only on objects where InitExt ran with TCO active.
    ''' </summary>
    Public Overridable Function InitExt() As Boolean

        Try

            SetDefaultCRMUser()

            Dim strErr As String = ""
            Dim oMyObject As Object = Nothing
            ' NTSIstanziaDll returns the instance through oMyObject and the reason for a failure
            ' through strErr; a failure becomes an exception carrying that reason, handled by the
            ' Catch below.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECECIMPO", "BEORGSOR", oMyObject, strErr) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, _
                                        "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
            End If
            oCleGsor = CType(oMyObject, CLEORGSOR)

            ' Gestione eventi
            AddHandler oCleGsor.RemoteEvent, AddressOf GestisciEventiEntityimpc

            If Not oCleGsor.Init(oApp, oScript, oCleComm, "", False, "", "") Then Return False
            If Not oCleGsor.InitExt() Then Return False

            ' bModTCO is read only after oCleGsor has been initialised.
            If oCleGsor.bModTCO Then lstOpzioni.Add(OPZIONE_STAGIONE_TCO_IMPEGNO)

            Return True

        Catch Err As Exception

            ' When the error is not rethrown, a Function falls out of the Try block and returns
            ' the default of its type: False for Boolean results, Nothing for tables and 0 for
            ' numbers.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Must run once per object, since it appends without checking; ControllaPresenzaOpzioni lists
    ''' exactly the names in lstOpzioni when a firm lacks them.
    ''' </summary>
    Public Overridable Sub SetListOpzioniObbligatori()

        Try

            lstOpzioni.Add(OPZIONE_MASTRO)
            lstOpzioni.Add(OPZIONE_SERIE_IC)
            lstOpzioni.Add(OPZIONE_TIPOBF_IC)

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' GetCoddest tests these codes with Contains, so adding one more here is enough to keep it out
    ''' of automatic destination numbering for every customer account.
    ''' </summary>
    Public Overridable Sub SetListDestRiservate()

        Try

            lstDestRiservate.Add(101)
            lstDestRiservate.Add(102)
            lstDestRiservate.Add(103)
            lstDestRiservate.Add(104)

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

#End Region

#Region " Business -> CRM "

    ''' <summary>
    ''' Pass-through: the connection, data type and date range are handed unchanged to
    ''' oCldImpo.GetTestordxPerData and its table is returned as is.
    ''' </summary>
    Public Overridable Function GetTestordxFiltrato(ByVal strDatabaseSQLConn As String, ByVal strTipoDato As String, _
                                                    ByVal dtDaData As Date, ByVal dtAData As Date) As DataTable

        ' funzione che ritorna le ditte filtrate dall'user
        Dim dttRis As DataTable = Nothing

        Try

            dttRis = oCldImpo.GetTestordxPerData(strDatabaseSQLConn, strTipoDato, dtDaData, dtAData)

            Return dttRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Fills the ByRef arguments with the transit commitment headers and rows of one firm;
    ''' ImportaImpegni picks headers through their xx_sel column and matches rows to a header by
    ''' mo_numordx.
    ''' </summary>
    Public Overridable Function GetImpegniPerDitta(ByVal strDatabaseSQLConn As String, ByVal strBusDitta As String, _
                                                    ByRef dttTestordx As DataTable, ByRef dttMovordx As DataTable) As Boolean

        Try

            dttTestordx = oCldImpo.GetTestordxPerDitta(strDatabaseSQLConn, strBusDitta)
            dttMovordx = oCldImpo.GetMovordxPerDitta(strDatabaseSQLConn, strBusDitta)

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Checks all header fields without stopping at the first failure, so the log shows one heading
    ''' followed by every missing item. A text field counts as missing when blank or "0"; a date
    ''' counts as missing when it equals the fixed placeholder date produced by the same NTSCDate
    ''' conversion. Nothing is logged when all checks pass.
    ''' </summary>
    Public Overridable Function ControllaCampiObbligatoriTestordx(ByVal dtrImpegno As DataRow, _
                                                                    ByVal strbLogImpegno As StringBuilder) As Boolean

        Dim bOk As Boolean = True
        Dim strbMiss As New StringBuilder()
        Dim strContoCliente As String = ""
        Dim strNumOrd As String = ""

        Try

            ' Read once and used by both the checks and the heading message.
            strContoCliente = NTSCStr(dtrImpegno("td_contox"))
            strNumOrd = NTSCStr(dtrImpegno("td_numordx"))

            ' Dati obbligatori della testata
            If NTSCStr(dtrImpegno("codditt")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453161191473247, "--> la ditta"))
                bOk = False
            End If
            If strContoCliente.Trim.Length = 0 OrElse strContoCliente = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453103944466936, "--> il conto cliente"))
                bOk = False
            End If
            If strNumOrd.Trim.Length = 0 OrElse strNumOrd = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453161334292145, "--> il numero ordine"))
                bOk = False
            End If
            ' A real order dated on the placeholder day would be rejected exactly like a missing
            ' date.
            If NTSCDate(dtrImpegno("td_datord")) = NTSCDate("01/01/1900") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453104442141532, "--> la data ordine"))
                bOk = False
            End If
            ' The VAT-inclusive flag must be "N" or "S".
            If NTSCStr(dtrImpegno("td_scorpo")).Trim.Length = 0 OrElse (NTSCStr(dtrImpegno("td_scorpo")) <> "N" AndAlso NTSCStr(dtrImpegno("td_scorpo")) <> "S") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453106126069336, "--> il flag 'Scorpora IVA' (N/S)"))
                bOk = False
            End If
            If NTSCDate(dtrImpegno("td_dtins")) = NTSCDate("01/01/1900") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453106599669148, "--> la data inserimento ordine"))
                bOk = False
            End If

            If Not bOk Then

                strbLogImpegno.AppendLine(oApp.Tr(Me, 130453161547114179, _
                                                "L'impegno cliente numero '|" & strNumOrd & "'|" & _
                                                "del cliente '|" & strContoCliente & "'| non verrà importato in Business in quanto mancano:"))
                strbLogImpegno.AppendLine(strbMiss.ToString())

            End If

            Return bOk

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Imports the transit commitments of one firm in three passes: select rows with xx_sel='S',
    ''' set xx_sel to 'N' for those whose customer or destination has no Business counterpart, then
    ''' reselect and import the rest one at a time. "Read" is the size of the first selection,
    ''' "rejected" counts every pre-filter and per-row failure, "imported" every success. Example:
    ''' 10 selected, 2 without customer, 1 already imported, 1 failing in ImportaImpegno → read 10,
    ''' rejected 4, imported 6.
    ''' </summary>
    Public Overridable Function ImportaImpegni(ByVal strDatabaseSQLConn As String, ByVal strBusDitta As String, _
                                                ByVal dttOpzioniValori As DataTable, _
                                                ByVal strbMess As StringBuilder, ByVal strbLog As StringBuilder) As Boolean

        Dim dttTestordx As DataTable = Nothing
        Dim dttMovordx As DataTable = Nothing
        Dim arrTestordxDaImportare() As DataRow = Nothing
        Dim arrTestordxImportati() As DataRow = Nothing
        Dim strSerie As String = ""
        Dim bTestataImportata As Boolean = False
        Dim nImpegniLetti As Integer = 0
        Dim nImpegniScartati As Integer = 0
        Dim nImpegniImportati As Integer = 0

        Try

            If GetImpegniPerDitta(strDatabaseSQLConn, strBusDitta, dttTestordx, dttMovordx) Then

                ' xx_sel='S' marks the transit rows chosen for import; the size of this first
                ' selection is the "elaborated" figure of the summary.
                arrTestordxDaImportare = dttTestordx.Select("xx_sel='S'")
                nImpegniLetti = arrTestordxDaImportare.Length

                ' An empty selection still writes the section heading, so the summary has an
                ' IMPEGNI block for every firm.
                If nImpegniLetti = 0 Then
                    strbMess.AppendLine(oApp.Tr(Me, 130447083155733040, "IMPEGNI:"))
                    strbMess.AppendLine(oApp.Tr(Me, 130498184735712981, "   --> non ci sono i dati da importare"))
                    Return True
                End If

            End If

            ' Ciclo di verifica esistenza conti delle righe importate
            For Each drwTestordx As DataRow In arrTestordxDaImportare
                ' Verifica conto di importazione
                If NTSCInt(drwTestordx("est_conto")) = 0 AndAlso NTSCInt(drwTestordx("bus_conto")) = 0 Then
                    strbLog.AppendLine(oApp.Tr(Me, 130414347816988339, "L'impegno cliente numero '|" & NTSCStr(drwTestordx("td_numordx")) & "'|" & _
                                            "del cliente '|" & NTSCStr(drwTestordx("td_contox")) & "'|" & _
                                            " non verrà importato in Business in quanto il codice cliente non è stato ancora importato."))
                    ' Setting xx_sel in the in-memory row drops it from the second Select below;
                    ' no status is sent to the transit database for this case here.
                    drwTestordx("xx_sel") = "N"
                    nImpegniScartati += 1
                ElseIf NTSCStr(drwTestordx("td_coddestx")).Trim.Length <> 0 AndAlso NTSCStr(drwTestordx("td_coddestx")) <> "0" Then
                    ' The pair of destination columns tested follows the way the customer was
                    ' matched: ee/ei for an external account (est_conto), ie/ii for an internal
                    ' one; a non-zero value in either column of that pair means the destination
                    ' exists in Business.
                    Dim bEsternoIsClienteDest As Boolean = False, bInternoIsClienteDest As Boolean = False

                    If NTSCInt(drwTestordx("est_conto")) <> 0 Then
                        ' Conto esterno
                        If Not (NTSCInt(drwTestordx("ee_coddest")) = 0 AndAlso NTSCInt(drwTestordx("ei_coddest")) = 0) Then bEsternoIsClienteDest = True
                    Else
                        '  Conto interno
                        If Not (NTSCInt(drwTestordx("ie_coddest")) = 0 AndAlso NTSCInt(drwTestordx("ii_coddest")) = 0) Then bInternoIsClienteDest = True
                    End If

                    If Not (bEsternoIsClienteDest OrElse bInternoIsClienteDest) Then
                        strbLog.AppendLine(oApp.Tr(Me, 130414354233059375, "L'impegno cliente numero '|" & NTSCStr(drwTestordx("td_numordx")) & "'|" & _
                                                "del cliente '|" & NTSCStr(drwTestordx("td_contox")) & "'|" & _
                                                " con la destinazione diversa '|" & NTSCStr(drwTestordx("td_coddestx")) & "'|" & _
                                                " non verrà importato in Business in quanto la destinazione diversa non è stata ancora importata."))
                        drwTestordx("xx_sel") = "N"
                        nImpegniScartati += 1
                    End If
                End If
            Next

            ' Reselection after the pre-filter; rows just set to 'N' are no longer included.
            arrTestordxImportati = dttTestordx.Select("xx_sel='S'")


            For Each drwTestordx As DataRow In arrTestordxImportati

                Dim drwTestata As DataRow = Nothing
                Dim strbLogImpegno As New StringBuilder()
                Dim nAnno As Integer = 0
                Dim lNumero As Integer = 0

                ' Reset per commitment so the write-back below runs only for the commitment
                ' imported in this iteration.
                bTestataImportata = False

                ' When the external order number was already imported, IsImpegnoImportato fills
                ' drwTestata with the existing Business header, whose year, series and number
                ' appear in the "already imported" message below.
                If Not oCldImpo.IsImpegnoImportato(strBusDitta, NTSCStr(drwTestordx("td_numordx")), drwTestata) Then

                    If ControllaCampiObbligatoriTestordx(drwTestordx, strbLogImpegno) Then

                        Dim arrMovordxDT() As DataRow = Nothing
                        ' Body rows are tied to the header only through the external order number,
                        ' quoted with CStrSQL inside the Select filter.
                        arrMovordxDT = dttMovordx.Select("mo_numordx=" & CStrSQL(drwTestordx("td_numordx")))

                        ' No body rows: counted as rejected and the transit header gets status
                        ' "E", the same as a failed header check. Continue For also skips the log
                        ' flush at the end of the loop, which is empty here because the header
                        ' checks passed.
                        If arrMovordxDT.Length = 0 Then
                            strbLog.AppendLine(oApp.Tr(Me, 130414388804849139, "L'impegno cliente numero '|" & NTSCStr(drwTestordx("td_numordx")) & "'|" & _
                                                    "del cliente '|" & NTSCStr(drwTestordx("td_contox")) & "'|" & _
                                                    " non verrà importato in Business in quanto non ci sono le righe del corpo."))
                            nImpegniScartati += 1
                            oCldImpo.UpdateStatusImpegnoEsterno(strDatabaseSQLConn, strBusDitta, NTSCStr(drwTestordx("td_numordx")), "E")
                            Continue For
                        End If

                        ' ImportaImpegno returns the allocated year, series and number through its
                        ' ByRef arguments; they are used only after a True result. A False result
                        ' only increments the rejected count; no status is sent to the transit
                        ' header.
                        If ImportaImpegno(strBusDitta, drwTestordx, arrMovordxDT, dttOpzioniValori, nAnno, strSerie, lNumero, strbLogImpegno) Then
                            bTestataImportata = True
                            nImpegniImportati += 1
                        Else
                            nImpegniScartati += 1
                        End If

                    Else
                        ' Dati obbligatori della testata non validi
                        nImpegniScartati += 1
                        oCldImpo.UpdateStatusImpegnoEsterno(strDatabaseSQLConn, strBusDitta, NTSCStr(drwTestordx("td_numordx")), "E")
                    End If

                Else
                    ' Impegno gia importato
                    strbLog.AppendLine(oApp.Tr(Me, 130458267194927842, "L'impegno cliente corrispondente al numero impegno esterno " & " " & _
                            "|" & NTSCStr(drwTestordx("td_numordx")) & "| del cliente " & _
                            "'|" & NTSCStr(drwTestordx("td_contox")) & "'| con la destinazione diversa " & _
                            "'|" & NTSCStr(drwTestordx("td_coddestx")) & "'|| è già stato importato in Business con la chiave (anno/serie/numero) (" & _
                            "|" & NTSCStr(drwTestata("td_anno")) & "/'" & NTSCStr(drwTestata("td_serie")) & "'/" & NTSCStr(drwTestata("td_numord")) & "|)."))
                    nImpegniScartati += 1

                    ' "X" marks a transit commitment that already exists in Business, while "E" is
                    ' used for validation failures.
                    oCldImpo.UpdateStatusImpegnoEsterno(strDatabaseSQLConn, strBusDitta, NTSCStr(drwTestordx("td_numordx")), "X")
                End If


                ' Only a successful import writes the Business key back to the transit header; if
                ' that write-back fails, the failure is logged but the commitment stays imported
                ' and counted.
                If bTestataImportata Then

                    ' Aggiornamento riferimenti impegno creato in Business
                    If Not oCldImpo.SetRifBusPerImpegnoEsterno(strDatabaseSQLConn, strBusDitta, NTSCStr(drwTestordx("td_numordx")), _
                                                            strSerie, nAnno, lNumero) Then
                        strbLogImpegno.AppendLine(oApp.Tr(Me, 130415059970654089, "Il riferimento dell'impegno (anno/serie/numero" & "|" & nAnno & "/'" & strSerie & "'/" & lNumero & "|" & _
                                                        ")creato in Business per il conto cliente (" & "|" & NTSCStr(drwTestordx("an_conto")) & "|) non è stato impostato sulla riga della testata."))
                    End If

                End If

                ' Scrivo il log
                If strbLogImpegno.Length <> 0 Then strbLog.AppendLine(strbLogImpegno.ToString())

            Next

            ' The summary is written even when some commitments failed; the method returns True
            ' whenever no exception escapes.
            strbMess.AppendLine(oApp.Tr(Me, 130498160427215191, "IMPEGNI:"))
            strbMess.AppendLine(oApp.Tr(Me, 130498185135564408, "   --> elaborato " & nImpegniLetti & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498160476753732, "   --> scartato " & nImpegniScartati & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498160511133792, "   --> importato " & nImpegniImportati & " righe"))

            Return True

        Catch err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Fallback used when the transit header carries no payment code, including one that
    ''' TestEntitaReferenziateDaTestordx reset to 0. It reads an_codpag of the Business customer and
    ''' succeeds only if that code is non-zero and found in TABPAGA, returning it through nCodpaga.
    ''' Each outcome, success included, adds a line to the commitment log, so the substitution is
    ''' visible.
    ''' </summary>
    Public Overridable Function TrovaCodicePagamento( _
                        ByVal strBusDitta As String, ByVal lConto As Integer, _
                        ByRef nCodpaga As Integer, _
                        ByVal strbLogImpegno As StringBuilder) As Boolean

        Dim dttAnagrax As New DataTable

        Try

            ' The customer is looked up by account number in the firm's ANAGRA archive; not
            ' finding it ends the import of this commitment.
            If ocldBase.ValCodiceDb(NTSCStr(lConto), strBusDitta, _
                                        "ANAGRA", "N", dttOut:=dttAnagrax) _
                    AndAlso Not dttAnagrax Is Nothing _
                                AndAlso dttAnagrax.Rows.Count > 0 Then

                ' nCodpaga is assigned before the code is validated, but on a False result
                ' ImportaImpegno stops, so that value is not used.
                nCodpaga = NTSCInt(dttAnagrax.Rows(0)("an_codpag"))

                If Not nCodpaga = 0 Then

                    If ocldBase.ValCodiceDb(NTSCStr(nCodpaga), strBusDitta, "TABPAGA", "N") Then

                        strbLogImpegno.AppendLine(oApp.Tr(Me, 130414433666411639, "Sulla testata dell'impegno manca un codice pagamento valido. L'impegno verrà importato con la forma di pagamento " & _
                            "'|" & nCodpaga & "'| indicata nell'anagrafica cliente Business '|" & lConto & "|'"))

                    Else

                        strbLogImpegno.AppendLine(oApp.Tr(Me, 130415100395341589, "Sulla testata dell'impegno manca un codice pagamento valido. L'impegno non verrà importato in quanto nell'anagrafica " & _
                            "cliente Business '|" & lConto & "|'  è stata indicata  una forma di pagamento non valida."))

                        Return False

                    End If

                Else

                    strbLogImpegno.AppendLine(oApp.Tr(Me, 130414431987036639, "Sulla testata dell'impegno manca un codice pagamento valido. L'impegno non verrà importato in quanto anche nell'anagrafica " & _
                                                   "cliente Business '|" & lConto & "|'" & " non è stata indicata nessuna forma di pagamento."))
                    Return False

                End If


            Else

                strbLogImpegno.AppendLine(oApp.Tr(Me, 130414433433130389, "Il conto '|" & lConto & "|'" & " non è esistente in Business."))
                Return False

            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Opens a new order in oCleGsor for the given type, year, series and number, sets a series of
    ''' entity flags and the calling-program name, then empties the header, row and related tables
    ''' so GeneraDoc_Testa and GeneraDoc_Corpo start from empty cursors. The dataset filled by
    ''' ApriOrdine comes back through dsImpegno.
    ''' </summary>
    Public Overridable Function PreparaAmbienteDocu( _
                                ByVal strBusDitta As String, ByVal strTipork As String, _
                                ByVal nAnno As Integer, ByVal strSerie As String, _
                                ByVal lNumord As Integer, _
                                ByRef dsImpegno As DataSet, _
                                ByVal strbLogImpegno As StringBuilder) As Boolean

        Try

            ' A failed ApriOrdine is logged and returns False before any flag is touched.
            If Not oCleGsor.ApriOrdine(strBusDitta, True, strTipork, nAnno, strSerie, lNumord, dsImpegno) Then
                strbLogImpegno.AppendLine(oApp.Tr(Me, 130414445864224139, "L'impegno non verrà importato in quanto non è stato possibile prepare l'ambiente MGDOCU."))
                Return False
            End If

            oCleGsor.bInApriDocSilent = True
            ' The flags assigned after ResetVar are set after it runs, so whatever ResetVar
            ' reinitialises cannot overwrite them.
            oCleGsor.ResetVar()
            oCleGsor.bNew = True
            oCleGsor.bHasChangesET = True
            oCleGsor.bInCreaDocDaGnor = True
            oCleGsor.bInDuplicadoc = True
            oCleGsor.bSaltaAfterInsert = True
            oCleGsor.bProgrCambiato = False
            ' Setto il giro
            oCleGsor.strProgChiamante = "BEECIMPO"

            oCleGsor.dttET.Rows.Clear()
            oCleGsor.dttEC.Rows.Clear()
            oCleGsor.dttECIMP.Rows.Clear()
            ' dttECTC may be Nothing; when it is set, dttECIMPTC is cleared together with it
            ' without a check of its own.
            If Not (oCleGsor.dttECTC Is Nothing) Then
                oCleGsor.dttECTC.Rows.Clear()
                oCleGsor.dttECIMPTC.Rows.Clear()
            End If
            oCleGsor.dttATTIVIT.Rows.Clear()
            oCleGsor.dttASSRIS.Rows.Clear()

            Return True

        Catch err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Separates blocking gaps (firm, order number, row number, article, store, insertion date, and
    ''' size when TCO is active) from warnings: a zero quantity or zero price is logged but does not
    ''' make the result False. Each group goes to strbLogImpegno under its own heading, so a row
    ''' that passes can still leave log text.
    ''' </summary>
    Public Overridable Function ControllaCampiObbligatoriMovordx(ByVal dtrCorpo As DataRow, _
                                                                    ByVal strbLogImpegno As StringBuilder) As Boolean

        Dim bOk As Boolean = True
        Dim strbMiss As New StringBuilder()
        Dim strbProblemaValori As New StringBuilder()
        Dim strNumOrd As String = ""
        Dim nRiga As Integer = 0
        Dim strCodart As String = ""

        Try

            strNumOrd = NTSCStr(dtrCorpo("mo_numordx"))
            ' The row number is checked as an integer, so only zero counts as missing.
            nRiga = NTSCInt(dtrCorpo("mo_rigax"))
            strCodart = NTSCStr(dtrCorpo("mo_codart"))


            ' Dati obbligatori della riga
            If NTSCStr(dtrCorpo("codditt")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453103964780216, "--> la ditta"))
                bOk = False
            End If
            If strNumOrd.Trim.Length = 0 OrElse strNumOrd = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453103924466168, "--> il numero ordine"))
                bOk = False
            End If
            If nRiga = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453121254831253, "--> il numero riga"))
                bOk = False
            End If
            If strCodart.Trim.Length = 0 OrElse strCodart = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453123529403857, "--> il codice articolo"))
                bOk = False
            End If

            If NTSCDec(dtrCorpo("mo_quant")) = 0 Then
                strbProblemaValori.AppendLine(oApp.Tr(Me, 130453126635224861, "--> la quantità è uguale a 0"))
            End If
            If NTSCDec(dtrCorpo("mo_prezzo")) = 0 Then
                strbProblemaValori.AppendLine(oApp.Tr(Me, 130453126795851917, "--> il prezzo è uguale a 0"))
            End If

            ' Size is mandatory only when the entity works with TCO; otherwise mo_tctaglia is not
            ' checked here, though GeneraDoc_Corpo still copies it.
            If oCleGsor.bModTCO Then
                If NTSCStr(dtrCorpo("mo_tctaglia")).Trim.Length = 0 OrElse NTSCStr(dtrCorpo("mo_tctaglia")) = "0" Then
                    strbMiss.AppendLine(oApp.Tr(Me, 130453129290726764, "--> la taglia"))
                    bOk = False
                End If
            End If
            ' A zero store is a blocking gap; a non-zero one is checked against TABMAGA later by
            ' TestEntitaReferenziateDaMovordx.
            If NTSCInt(dtrCorpo("mo_magaz")) = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453131674457809, "--> il magazzino"))
                bOk = False
            End If

            ' Gestione dati obbligatori di sistema

            If NTSCDate(dtrCorpo("mo_dtins")) = NTSCDate("01/01/1900") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453132236518102, "--> la data inserimento riga"))
                bOk = False
            End If

            If Not bOk Then

                strbLogImpegno.AppendLine(oApp.Tr(Me, 130453161601647872, _
                                                            "La riga numero '|" & nRiga & "|' dell'impegno cliente numero '|" & strNumOrd & "'|" & _
                                                            " non verrà importata in Business in quanto mancano:"))
                strbLogImpegno.AppendLine(strbMiss.ToString())

            End If


            If strbProblemaValori.Length > 0 Then
                strbLogImpegno.AppendLine(oApp.Tr(Me, 130453161648837486, _
                                                          "Sulla riga numero '|" & nRiga & "|' " & _
                                                          "dell'impegno cliente numero '|" & strNumOrd & "|'"))
                strbLogImpegno.AppendLine(strbProblemaValori.ToString())

            End If

            Return bOk

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

#Region " Importa un Impegno "


    ''' <summary>
    ''' Creates one Business commitment of type "R" from a transit header and its rows: checks
    ''' referenced codes, resolves customer, destination and payment, allocates a free number,
    ''' builds the header, adds each valid row and saves. Returns False, with the reason in
    ''' strbLogImpegno, when the payment, the header, every row or the save fails. Year, series and
    ''' number leave through the ByRef arguments, also on a failure after allocation.
    ''' </summary>
    Public Overridable Function ImportaImpegno(ByVal strBusDitta As String, _
                                                ByVal dtrImport As DataRow, _
                                                ByVal dtraMovordx As DataRow(), _
                                                ByVal dttOpzioniValori As DataTable, _
                                                ByRef nAnno As Integer, ByRef strSerie As String, ByRef lNumord As Integer, _
                                                ByVal strbLogImpegno As StringBuilder) As Boolean

        Dim nBusTipoBF As Integer = 0, lBusContoDest As Integer = 0, lBusContoCliente As Integer = 0
        Dim lCodPaga As Integer = 0
        Dim dtDataImpegno As Date
        Dim dsImpegno As New DataSet()
        Dim strTipork As String = "R"

        Try

            ' Series and B/F type are read from the first option row with that name, by option
            ' name alone.
            strSerie = NTSCStr(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_SERIE_IC))(0)("bus_opvalore"))
            nBusTipoBF = NTSCInt(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_TIPOBF_IC))(0)("bus_opvalore"))

            ' strbTmp is pointed at this commitment's log so messages oCleGsor raises while the
            ' document is built land here; the Finally block clears it.
            strbTmp = strbLogImpegno
            ' Runs before td_codpaga is read below because an invalid payment code is reset to 0
            ' in dtrImport, which then triggers the TrovaCodicePagamento fallback; invalid carrier
            ' or port codes are only logged.
            TestEntitaReferenziateDaTestordx(strBusDitta, dtrImport, strbLogImpegno)

            ' Determinazione del codice cliente sulla testata
            If NTSCInt(dtrImport("est_conto")) <> 0 Then
                ' Conto esterno
                lBusContoCliente = NTSCInt(dtrImport("est_conto"))

                ' For an external account the destination is set only when the transit header has
                ' a destination code, preferring ee_coddest and using ei_coddest when it is zero.
                If NTSCInt(dtrImport("td_coddestx")) <> 0 Then
                    ' Cliente/Destinazione esterna
                    If NTSCInt(dtrImport("ee_coddest")) <> 0 Then
                        ' Cliente/Destinazione sul conto esterno
                        lBusContoDest = NTSCInt(dtrImport("ee_coddest"))
                    Else
                        ' Cliente/Destinazione diversa sul conto interno
                        lBusContoDest = NTSCInt(dtrImport("ei_coddest"))
                    End If
                End If
            Else
                '  Conto interno
                lBusContoCliente = NTSCInt(dtrImport("bus_conto"))
                ' For an internal account the destination is always taken from ie_coddest or
                ' ii_coddest, even without a transit destination code; GeneraDoc_Testa writes it
                ' to the header only when td_coddestx is non-zero.
                If NTSCInt(dtrImport("ie_coddest")) <> 0 Then
                    ' Cliente/Destinazione esterna
                    lBusContoDest = NTSCInt(dtrImport("ie_coddest"))
                Else
                    ' Cliente/Destinazione diversa sul conto interno
                    lBusContoDest = NTSCInt(dtrImport("ii_coddest"))
                End If
            End If

            ' Codice Pagamento Cliente 

            lCodPaga = NTSCInt(dtrImport("td_codpaga"))

            ' Zero means the transit header has no usable payment code; the customer's own code is
            ' then tried, and without one the commitment is abandoned.
            If lCodPaga = 0 Then
                If Not TrovaCodicePagamento(strBusDitta, lBusContoCliente, lCodPaga, strbLogImpegno) Then
                    Return False
                End If
            End If

            ' Ricerca del numero-ordine cliente
            dtDataImpegno = NTSCDate(dtrImport("td_datord"))
            ' The numbering year is the year of the transit order date, not of the current date.
            nAnno = NTSCDate(dtrImport("td_datord")).Year

            ' Ricerco il primo numero documento libero nella ditta
            lNumord = ocldBase.LegNuma(strBusDitta, strTipork, strSerie, nAnno, True)

            ' Controllo il numero del documento per evitare duplicidi provenienti da altre postazioni
            While oCldImpo.EsisteOrdine(strBusDitta, strTipork, nAnno, strSerie, lNumord)
                ' LegNuma proposes the first free number and this loop steps past numbers already
                ' used for the same type, series and year. Example: LegNuma gives 15 while 15 and
                ' 16 exist → 17 is used.
                lNumord += 1
            End While


            ' --- Salva in tabelle BUSINESS
            ' Prepara l'ambiente della gestione documentale
            If Not PreparaAmbienteDocu( _
                            strBusDitta, strTipork, _
                            nAnno, strSerie, lNumord, _
                            dsImpegno, strbLogImpegno) Then
                Return False
            End If


            ' Crea il cursore di testata
            oCleGsor.dttET.Rows.Add(oCleGsor.dttET.NewRow())

            ' The header row was added to dttET just before, so GeneraDoc_Testa and OkTestata both
            ' work on dttET.Rows(0); because of OrElse, OkTestata is evaluated only when
            ' GeneraDoc_Testa returned True.
            If Not (GeneraDoc_Testa(strBusDitta, strTipork, _
                                           nAnno, lNumord, dttOpzioniValori, _
                                           lBusContoCliente, lBusContoDest, _
                                           lCodPaga, _
                                           oCleGsor.dttET.Rows(0), dtrImport, _
                                           strbLogImpegno)) _
                OrElse (Not oCleGsor.OkTestata()) Then
                strbLogImpegno.AppendLine(oApp.Tr(Me, 130414449444380389, "L'impegno non verrà importato in quanto non è stato possibile creare la testata dell'impegno."))
                Return False
            End If


            ' Rows are processed in the order of dtraMovordx; each has its own log, copied into
            ' the commitment log whether the row is added, rejected or skipped.
            For Each drwMovordx As DataRow In dtraMovordx

                Dim strbLogArticolo As New StringBuilder()

                If ControllaCampiObbligatoriMovordx(drwMovordx, strbLogArticolo) Then

                    ' The new row is attached to dttEC before GeneraDoc_Corpo fills it; on failure
                    ' it is removed again, so dttEC keeps only rows that were filled.
                    Dim drvGeneraDoc As DataRow = oCleGsor.dttEC.NewRow()

                    oCleGsor.dttEC.Rows.Add(drvGeneraDoc)

                    ' Caricamento riga dell'impegno
                    If Not GeneraDoc_Corpo(strBusDitta, drvGeneraDoc, drwMovordx, strbLogArticolo) Then

                        If strbLogArticolo.Length <> 0 Then
                            strbLogImpegno.AppendLine(strbLogArticolo.ToString())
                        Else
                            strbLogImpegno.AppendLine(oApp.Tr(Me, 130414463330005389, _
                                                              "Non è stato possibile creare riga numero '|" & _
                                                              NTSCStr(drwMovordx("mo_rigax")) & "|'" & _
                                                              " dell'impegno."))
                        End If

                        oCleGsor.dttEC.Rows.Remove(drvGeneraDoc)
                        Continue For

                    Else

                        ' Sulla riga ci potrebbero essere dei warning
                        If strbLogArticolo.Length <> 0 Then
                            strbLogImpegno.AppendLine(strbLogArticolo.ToString())
                        End If

                    End If

                    ' SettaValoriRiga and RecordSalva address the last row of dttEC, which is the
                    ' one just added, because failed rows are removed before this point.
                    oCleGsor.SettaValoriRiga(oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1))
                    oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False)

                Else

                    ' Dati obbligatori della riga non validi
                    If strbLogArticolo.Length <> 0 Then
                        strbLogImpegno.AppendLine(strbLogArticolo.ToString())
                    End If


                End If

            Next

            ' The commitment is saved only when at least one row survived; with none, the reason
            ' is logged and False is returned without calling SalvaOrdine.
            If oCleGsor.dttEC.Rows.Count > 0 Then


                If Not oCleGsor.SalvaOrdine("N") Then
                    strbLogImpegno.AppendLine(oApp.Tr(Me, 130414464156411639, "L'impegno non è stato salvato."))
                    Return False
                End If

                strbLogImpegno.AppendLine(oApp.Tr(Me, 130415106741279089, "l'Impegno Cliente anno/serie/numero |" & nAnno & "/'" & strSerie & "'/" & lNumord & "| intestato al cliente |" & lBusContoCliente & "| è stato creato."))

            Else
                strbLogImpegno.AppendLine(oApp.Tr(Me, 130453117534425773, "L'impegno cliente numero '|" & NTSCStr(dtrImport("td_numordx")) & "'|" & _
                                                    "del cliente '|" & NTSCStr(dtrImport("td_contox")) & "'|" & _
                                                    " non verrà importato in Business in quanto non ci sono le righe del corpo in cui ci sono tutti i dati obbligatori."))

                Return False
            End If


            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        Finally
            ' Cleared in Finally so later oCleGsor events do not append to the log of a commitment
            ' that is finished.
            strbTmp = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills the single header row of the new commitment from the transit header and the resolved
    ''' customer, destination and payment code. Series and B/F type are re-read from the option
    ''' table. Delivery date falls back to the order date, TCO year and season fall back to the
    ''' document year and the season option, and header expenses pass through
    ''' CalcolaSpesaTestataConOSenzaIVA. The only logged failure is a header left without a store.
    ''' </summary>
    Public Overridable Function GeneraDoc_Testa(ByVal strBusDitta As String, ByVal strTipork As String, _
                                                        ByVal nAnno As Integer, ByVal lNumord As Integer, _
                                                        ByVal dttOpzioniValori As DataTable, _
                                                        ByVal lConto As Integer, ByVal lCoddest As Integer, _
                                                        ByVal nCodpaga As Integer, _
                                                        ByRef dtrTestata As DataRow, ByRef dtrTestordx As DataRow, _
                                                        ByVal strbLogImpegno As StringBuilder) As Boolean

        Dim strSerie As String = "", nBusTipoBF As Integer = 0, nCodStag As Integer = 0
        Dim dtrConsEt As Date

        Try

            strSerie = NTSCStr(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_SERIE_IC))(0)("bus_opvalore"))
            nBusTipoBF = NTSCInt(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_TIPOBF_IC))(0)("bus_opvalore"))

            strbLogImpegno.AppendLine(oApp.Tr(Me, 129298115331582031, "Creazione Impegno Cliente numero/serie |" & lNumord & "/'" & strSerie & _
                            "|' intestato al cliente '|" & lConto & "'|"))

            With dtrTestata

                .Item("codditt") = "."

                .Item("codditt") = strBusDitta
                .Item("et_riferim") = NTSCStr(dtrTestordx("td_numordx"))
                .Item("et_tipork") = strTipork
                .Item("et_anno") = nAnno
                .Item("et_serie") = strSerie
                .Item("et_numdoc") = lNumord
                .Item("et_datdoc") = NTSCDate(dtrTestordx("td_datord"))
                ' DBNull is tested directly, so only a null transit delivery date falls back to
                ' the order date.
                If Not dtrTestordx("td_datcons").Equals(DBNull.Value) Then
                    dtrConsEt = NTSCDate(dtrTestordx("td_datcons"))
                Else
                    dtrConsEt = NTSCDate(dtrTestordx("td_datord"))
                End If
                .Item("et_datcons") = dtrConsEt
                .Item("et_conto") = lConto
                ' et_coddest is written only for commitments with a transit destination code;
                ' otherwise the column keeps whatever the new row holds.
                If NTSCInt(dtrTestordx("td_coddestx")) <> 0 Then
                    .Item("et_coddest") = lCoddest
                End If
                ' Gestione testata codice taglia (per le ditte gestite a TCO)
                If oCleGsor.bModTCO Then
                    Dim nAnnoTCO As Integer = 0

                    ' TCO year is td_annotco when non-zero, else the document year; season is
                    ' td_codstag when non-zero, else the value of the StagioneTCOImpegno option,
                    ' whose row exists only when InitExt added that option to lstOpzioni.
                    If Not NTSCInt(dtrTestordx("td_annotco")) = 0 Then nAnnoTCO = NTSCInt(dtrTestordx("td_annotco")) Else nAnnoTCO = nAnno
                    .Item("et_annotco") = nAnnoTCO

                    If Not NTSCInt(dtrTestordx("td_codstag")) = 0 Then nCodStag = NTSCInt(dtrTestordx("td_codstag")) Else nCodStag = NTSCInt(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_STAGIONE_TCO_IMPEGNO))(0)("bus_opvalore"))
                    .Item("et_codstag") = nCodStag

                End If

                .Item("et_tipobf") = nBusTipoBF
                .Item("et_acuradi") = NTSCStr(dtrTestordx("td_acuradi"))
                .Item("et_codpaga") = nCodpaga
                .Item("et_porto") = NTSCInt(dtrTestordx("td_porto"))
                .Item("et_vettor") = NTSCInt(dtrTestordx("td_vettor"))
                .Item("et_peso") = NTSCDec(dtrTestordx("td_peso"))
                .Item("et_pesonetto") = NTSCDec(dtrTestordx("td_pesonetto"))
                ' The collection-expense flag is raised only for a non-zero amount; the amount
                ' itself is written in every case, possibly as zero.
                If NTSCDec(dtrTestordx("td_speinc")) <> 0 Then
                    .Item("et_flspinc") = "S"
                End If
                ' All three expenses use the transit VAT-inclusive flag and the order date, so any
                ' VAT removed uses the rate in force on that date.
                .Item("et_speinc") = CalcolaSpesaTestataConOSenzaIVA _
                                                        (NTSCStr(dtrTestordx("td_scorpo")), NTSCDate(dtrTestordx("td_datord")), NTSCDec(dtrTestordx("td_speinc")))

                .Item("et_speacc") = CalcolaSpesaTestataConOSenzaIVA _
                                                        (NTSCStr(dtrTestordx("td_scorpo")), NTSCDate(dtrTestordx("td_datord")), NTSCDec(dtrTestordx("td_speacc")))

                .Item("et_speimb") = CalcolaSpesaTestataConOSenzaIVA _
                                                        (NTSCStr(dtrTestordx("td_scorpo")), NTSCDate(dtrTestordx("td_datord")), NTSCDec(dtrTestordx("td_speimb")))

                .Item("et_totdoc") = NTSCDec(dtrTestordx("td_totdoc"))
                .Item("et_note") = NTSCStr(dtrTestordx("td_note"))
                .Item("et_scorpo") = NTSCStr(dtrTestordx("td_scorpo"))

                ' et_magaz is not assigned in this method; the check reads whatever value the row
                ' holds after the assignments above, and zero fails the header with a message
                ' naming the B/F type.
                If NTSCInt(.Item("et_magaz")) = 0 Then
                    strbLogImpegno.AppendLine(oApp.Tr(Me, 130415012040217874, "L'impegno cliente non può essere creato in quanto nel tipo B/F '!" & nBusTipoBF & "|' manca il magazzino."))
                    Return False
                End If

            End With

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns the expense unchanged unless the global option bSpesePiedeIvateDocScorporo is off
    ''' and the document is VAT-inclusive ("S" in any case). Then the rate comes from the first row
    ''' of dttIvaRimborsoSpese by date: up to tb_datfinivainc2 xx_aliq2, up to tb_datfinivainc3
    ''' xx_aliq3, after that xx_aliq, and the net is amount / (100 + rate) × 100. Example: 122 with
    ''' rate 22 → 122 / 122 × 100 = 100.
    ''' </summary>
    Public Overridable Function CalcolaSpesaTestataConOSenzaIVA(ByVal strScorporo As String, ByVal dtDataOrdine As Date, _
                                                                 ByVal dSpesaTestata As Decimal) As Decimal

        Dim dpercIVA As Decimal = 0, dSpesaAcc As Decimal = 0

        Try

            ' Come regola generale la spesa imputata non è relativa ad una tassazione IVA
            ' Solo per alcuni clienti bisogna togliere l'IVA
            dSpesaAcc = dSpesaTestata

            If Not oApp.oGvar.bSpesePiedeIvateDocScorporo AndAlso strScorporo.ToUpper() = "S" Then
                ' dttIvaRimborsoSpese is only read inside this branch, so the table is loaded at
                ' the first VAT-inclusive expense and never otherwise.
                If dtDataOrdine <= NTSCDate(dttIvaRimborsoSpese.Rows(0)("tb_datfinivainc2")) Then
                    ' 1° rimborso spese in vigore 
                    dpercIVA = NTSCDec(dttIvaRimborsoSpese.Rows(0)("xx_aliq2"))
                ElseIf dtDataOrdine <= NTSCDate(dttIvaRimborsoSpese.Rows(0)("tb_datfinivainc3")) Then
                    ' 2° rimborso spese in vigore
                    dpercIVA = NTSCDec(dttIvaRimborsoSpese.Rows(0)("xx_aliq3"))
                Else
                    ' L'IVA in vigore
                    dpercIVA = NTSCDec(dttIvaRimborsoSpese.Rows(0)("xx_aliq"))
                End If
                ' se lordo scorporo l'iva
                dSpesaAcc = (dSpesaAcc / (100 + dpercIVA)) * 100
            End If

            Return dSpesaAcc

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Fills one entity row from a transit row. The article must exist in the firm's ARTICO
    ''' archive, which supplies descriptions, unit and the three measures; row number, quantity,
    ''' notes, size and delivery dates come from the transit row. The store falls back to the header
    ''' store, and price, packages and discounts follow the flags read in LeggiOpzioni. The header
    ''' must already be filled, since several values are read from dttET.Rows(0).
    ''' </summary>
    Public Overridable Function GeneraDoc_Corpo(ByVal strBusDitta As String, _
                                                ByRef dtrEC As DataRow, ByRef dtrMovordx As DataRow, _
                                                ByVal strbLogArticolo As StringBuilder) As Boolean

        Dim dttArtico As New DataTable
        Dim strIdBusinessArticolo As String = ""

        Try

            ' TEST ENTITA' REFERENZIATE DALLA TABELLA CORPO DA IMPORTARE (?)
            TestEntitaReferenziateDaMovordx(strBusDitta, dtrMovordx, strbLogArticolo)

            ' TEST VALIDITA' CODICE ARTICOLO SULL'ARCHIVIO ARTICOLI (?)

            strIdBusinessArticolo = NTSCStr(dtrMovordx("mo_codart"))

            ' An article that is missing, or for which ValCodiceDb returns no rows, rejects the
            ' row with a log line and returns False, so the caller removes the row again.
            If Not ocldBase.ValCodiceDb(strIdBusinessArticolo, strBusDitta, "ARTICO", "S", dttOut:=dttArtico) _
                OrElse dttArtico Is Nothing _
                OrElse dttArtico.Rows.Count <= 0 Then
                strbLogArticolo.AppendLine(oApp.Tr(Me, 130415026223586003, "La riga numero '|" & NTSCStr(dtrMovordx("mo_rigax")) & "|'" & _
                                                                        " verrà scartata in quanto l'articolo " & _
                                                                        "'|" & NTSCStr(dtrMovordx("mo_codart")) & _
                                                                        " non è presente nell'archivio Business."))
                Return False
            End If

            With dtrEC

                .Item("codditt") = "."

                .Item("codditt") = strBusDitta
                .Item("ec_codart") = strIdBusinessArticolo
                .Item("ec_descr") = NTSCStr(dttArtico.Rows(0)("ar_descr"))
                .Item("ec_desint") = NTSCStr(dttArtico.Rows(0)("ar_desint"))
                .Item("ec_riga") = NTSCInt(dtrMovordx("mo_rigax"))

                If NTSCInt(dtrMovordx("mo_magaz")) <> 0 Then
                    .Item("ec_magaz") = NTSCInt(dtrMovordx("mo_magaz"))
                Else
                    .Item("ec_magaz") = NTSCInt(oCleGsor.dttET.Rows(0)("et_magaz"))
                End If

                .Item("ec_flkit") = " "

                ' The article's VAT code is copied only when the header has no exemption code
                ' (et_codese zero); otherwise ec_codiva keeps its current value.
                If NTSCInt(oCleGsor.dttET.Rows(0)("et_codese")) = 0 Then
                    .Item("ec_codiva") = NTSCInt(dttArtico.Rows(0)("ar_codiva"))
                End If

                .Item("ec_note") = NTSCStr(dtrMovordx("mo_note"))
                .Item("ec_tctaglia") = NTSCStr(dtrMovordx("mo_tctaglia"))

                .Item("ec_datcons") = NTSCDate(dtrMovordx("mo_datcons"))
                .Item("ec_datconsor") = NTSCDate(dtrMovordx("mo_datcons"))

                .Item("ec_unmis") = NTSCStr(dttArtico.Rows(0)("ar_unmis"))
                .Item("ec_misura1") = NTSCDec(dttArtico.Rows(0)("ar_misura1"))
                .Item("ec_misura2") = NTSCDec(dttArtico.Rows(0)("ar_misura2"))
                .Item("ec_misura3") = NTSCDec(dttArtico.Rows(0)("ar_misura3"))
                .Item("ec_quant") = NTSCDec(dtrMovordx("mo_quant"))
                If bSetColliUgualiAQta Then ' decidere se importare i colli uguali alle quantità
                    .Item("ec_colli") = NTSCDec(dtrMovordx("mo_quant"))
                Else
                    .Item("ec_colli") = 0D
                End If

                ' Zero transit price: without bApplicaPrezziBusiness both price columns are set to
                ' zero; with it neither column is touched, so the row keeps whatever values it
                ' already holds.
                If NTSCDec(dtrMovordx("mo_prezzo")) = 0 Then
                    ' Siccome ci sono dei non importati prezzi rimetto il prezzo di anagrafica
                    If Not bApplicaPrezziBusiness Then
                        .Item("ec_preziva") = 0D
                        .Item("ec_prezzo") = 0D
                    End If
                Else
                    ' A non-zero price goes to ec_preziva when the header is VAT-inclusive
                    ' (et_scorpo "S") and to ec_prezzo otherwise.
                    Dim strScorporoIva As String = NTSCStr(oCleGsor.dttET.Rows(0)("et_scorpo"))
                    If strScorporoIva = "S" Then
                        .Item("ec_preziva") = NTSCDec(dtrMovordx("mo_prezzo"))
                    Else
                        .Item("ec_prezzo") = NTSCDec(dtrMovordx("mo_prezzo"))
                    End If
                End If

                ' Without bApplicaScontiBusiness the six discounts are forced to zero; with it
                ' they are left as the row already holds them.
                If Not bApplicaScontiBusiness Then
                    ' Siccome ci sono dei non importati sconti rimetto lo 0
                    .Item("ec_scont1") = 0D
                    .Item("ec_scont2") = 0D
                    .Item("ec_scont3") = 0D
                    .Item("ec_scont4") = 0D
                    .Item("ec_scont5") = 0D
                    .Item("ec_scont6") = 0D
                End If

            End With

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Checks three codes of the transit header. Only the payment code has a consequence: when it
    ''' is invalid, it is reset to 0 in the passed row, which ImportaImpegno reads afterwards.
    ''' Carrier and port failures only add log lines, and the result is True whenever no exception
    ''' escapes.
    ''' </summary>
    Public Overridable Function TestEntitaReferenziateDaTestordx(ByVal strBusDitta As String, ByVal dtrTestordx As DataRow, _
                                                                    ByVal strbLog As StringBuilder) As Boolean

        Dim strCodice As String = ""

        Try

            ' Validazione codici per:
            '   td_codpaga -> tabella TABPAGA
            '       td_vettor ->     tabella TABVETT
            '       td_porto ->      tabella TABPORT

            '--TABPAGA
            strCodice = NTSCStr(dtrTestordx("td_codpaga"))
            ' Payment codes are looked up without a firm id (bPerDitta False), carriers and ports
            ' with the firm id.
            If Not ValidaCodiceEntita(strBusDitta, strCodice, False, "TABPAGA", "N", oApp.Tr(Me, 130414429326724139, "pagamento"), strbLog) Then
                dtrTestordx("td_codpaga") = 0
            End If

            '--TABVETT
            strCodice = NTSCStr(dtrTestordx("td_vettor"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABVETT", "N", oApp.Tr(Me, 130414429836880389, "vettore"), strbLog)

            '--TABPORT
            strCodice = NTSCStr(dtrTestordx("td_porto"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABPORT", "S", oApp.Tr(Me, 130414429862817889, "porto"), strbLog)

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns False for a non-zero store missing from TABMAGA; GeneraDoc_Corpo does not use the
    ''' result, so only the log line matters there.
    ''' </summary>
    Public Overridable Function TestEntitaReferenziateDaMovordx(ByVal strBusDitta As String, ByVal dtrMovordx As DataRow, _
                                                                    ByVal strbLog As StringBuilder) As Boolean


        Dim strCodice As String = ""

        Try

            ' Validazione codici per:
            '   mo_magaz -> tabella TABMAGA

            '--TABMAGA
            strCodice = NTSCStr(dtrMovordx("mo_magaz"))
            If Not ValidaCodiceEntita(strBusDitta, strCodice, True, "TABMAGA", "N", oApp.Tr(Me, 130415015343567629, "magazzino"), strbLog) Then Return False

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

#End Region

#Region " Importa Clienti "

    ''' <summary>
    ''' Pass-through to oCldImpo.GetAnagraxPerData; its table is returned as is.
    ''' </summary>
    Public Overridable Function GetAnagraxFiltrato(ByVal strDatabaseSQLConn As String, ByVal strTipoDato As String, _
                                                    ByVal dtDaData As Date, ByVal dtAData As Date) As DataTable

        ' funzione che ritorna le ditte filtrate dall'user
        Dim dttRis As DataTable = Nothing

        Try

            dttRis = oCldImpo.GetAnagraxPerData(strDatabaseSQLConn, strTipoDato, dtDaData, dtAData)

            Return dttRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns the transit customers of one firm; ImportaAnagrax then selects those with
    ''' xx_sel='S'.
    ''' </summary>
    Public Overridable Function GetAnagraxPerDitta(ByVal strDatabaseSQLConn As String, ByVal strDittaBus As String) As DataTable

        Dim dttRis As DataTable = Nothing

        Try

            dttRis = oCldImpo.GetAnagraxPerDitta(strDatabaseSQLConn, strDittaBus)

            Return dttRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Maps the PDC structure code tb_struttura read from TABPCON to the factor that places a
    ''' customer number under its ledger: A and D → 100000, B and C → 1000000, S → 10000. Any other
    ''' structure leaves lContoMoltip as passed and still returns True; only a PDC that cannot be
    ''' read returns False, with a line in strbLog.
    ''' </summary>
    Public Overridable Function GetMoltiplicatoreConto(ByVal strPDC As String, ByRef lContoMoltip As Integer, _
                                                       ByVal strbLog As StringBuilder) As Boolean

        Dim dttPdcxx As New DataTable
        Dim strStrutturaPDC As String = ""

        Try

            If ocldBase.ValCodiceDb(strPDC, "", "TABPCON", "S", dttOut:=dttPdcxx) _
                AndAlso Not dttPdcxx Is Nothing AndAlso dttPdcxx.Rows.Count > 0 Then

                strStrutturaPDC = NTSCStr(dttPdcxx.Rows(0)("tb_struttura"))

                Select Case strStrutturaPDC

                    Case "A"

                        lContoMoltip = 100000

                    Case "B", "C"

                        lContoMoltip = 1000000

                    Case "D"

                        lContoMoltip = 100000

                    Case "S"

                        lContoMoltip = 10000

                End Select

            Else

                strbLog.AppendLine(oApp.Tr(Me, 130409863911976317, "Non è stato possibile leggere la struttura del PDC."))
                Return False

            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Logs each referenced code that is non-zero and missing; the results are not used, so an
    ''' invalid code never stops a customer import. State, VAT, payment and language codes are
    ''' looked up without the firm id, the others with it; state and port codes use type "S", the
    ''' rest "N".
    ''' </summary>
    Public Overridable Function TestEntitaReferenziateDaAnagrax(ByVal strBusDitta As String, ByVal dtrCliente As DataRow, _
                                                                    ByVal strbLog As StringBuilder) As Boolean

        Dim strCodice As String = ""

        Try

            '   an_stanasc -> tabella TABSTAT
            '	an_stato ->    tabella TABSTAT	
            '	an_codese ->   tabella TABCIVA
            '	an_codpag -> tabella TABPAGA 
            '	an_zona ->  tabella TABZONE
            '	an_categ ->  tabella TABCATE
            '	an_codcana ->  tabella TABCANA
            '	an_codling ->  tabella TABLING
            '	an_listino -> tabella TABLIST
            '	an_clascon -> tabella TABCSCL 
            '	an_porto -> tabella TABPORT
            '	an_vett ->    tabella TABVETT 


            ''-- TABSTAT
            strCodice = NTSCStr(dtrCliente("an_stanasc"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABSTAT", "S", oApp.Tr(Me, 130410065533266685, "stato"), strbLog)
            strCodice = NTSCStr(dtrCliente("an_stato"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABSTAT", "S", oApp.Tr(Me, 130409950145809460, "stato"), strbLog)

            ''-- TABCIVA
            strCodice = NTSCStr(dtrCliente("an_codese"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABCIVA", "N", oApp.Tr(Me, 130409915277148802, "IVA"), strbLog)

            ''-- TABPAGA
            strCodice = NTSCStr(dtrCliente("an_codpag"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABPAGA", "N", oApp.Tr(Me, 130409916125591732, "pagamento"), strbLog)

            ''-- TABZONE
            strCodice = NTSCStr(dtrCliente("an_zona"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABZONE", "N", oApp.Tr(Me, 130409916377155842, "zona"), strbLog)

            ''-- TABCATE
            strCodice = NTSCStr(dtrCliente("an_categ"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABCATE", "N", oApp.Tr(Me, 130409916755752015, "categoria cliente"), strbLog)

            ''-- TABCANA
            strCodice = NTSCStr(dtrCliente("an_codcana"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABCANA", "N", oApp.Tr(Me, 130409917013566165, "canale di vendita"), strbLog)

            ''-- TABLING
            strCodice = NTSCStr(dtrCliente("an_codling"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABLING", "N", oApp.Tr(Me, 130409917400912394, "lingua"), strbLog)

            ''-- TABLIST
            strCodice = NTSCStr(dtrCliente("an_listino"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABLIST", "N", oApp.Tr(Me, 130409917887634259, "listino"), strbLog)

            ''-- TABCSCL
            strCodice = NTSCStr(dtrCliente("an_clascon"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABCSCL", "N", oApp.Tr(Me, 130409910558056100, "classe sconto"), strbLog)

            ''-- TABPORT
            strCodice = NTSCStr(dtrCliente("an_porto"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABPORT", "S", oApp.Tr(Me, 130409924012673459, "porto"), strbLog)

            ''-- TABVETT
            strCodice = NTSCStr(dtrCliente("an_vett"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABVETT", "N", oApp.Tr(Me, 130409925665965290, "vettore"), strbLog)

            Return True


        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))


        End Try

    End Function

    ''' <summary>
    ''' Required customer data: firm, external account (not blank, not "0"), at least one of the two
    ''' name lines, subject type exactly "F" or "G", and an insertion date other than the
    ''' placeholder. All failures are collected before a single heading is logged.
    ''' </summary>
    Public Overridable Function ControllaCampiObbligatoriAnagrax(ByVal dtrAnagrax As DataRow, _
                                                                    ByVal strbLogCliente As StringBuilder) As Boolean

        Dim bOk As Boolean = True
        Dim strbMiss As New StringBuilder()
        Dim strContoCliente As String = ""

        Try

            strContoCliente = NTSCStr(dtrAnagrax("an_contox"))

            ' Dati obbligatori dell'anagrafica
            If NTSCStr(dtrAnagrax("codditt")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453161688057993, "--> la ditta"))
                bOk = False
            End If
            If strContoCliente.Trim.Length = 0 OrElse NTSCStr(dtrAnagrax("an_contox")) = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453068510669514, "--> il conto cliente"))
                bOk = False
            End If
            If NTSCStr(dtrAnagrax("an_descr1")).Trim.Length = 0 AndAlso NTSCStr(dtrAnagrax("an_descr2")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130451608465476114, "--> la ragione sociale"))
                bOk = False
            End If
            If NTSCStr(dtrAnagrax("an_persfg")).Trim.Length = 0 OrElse (NTSCStr(dtrAnagrax("an_persfg")) <> "F" AndAlso NTSCStr(dtrAnagrax("an_persfg")) <> "G") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453070497400979, "--> il tipo soggetto(persona fisica/giuridica - F/G)"))
                bOk = False
            End If


            ' Gestione dati obbligatori di sistema
            If NTSCDate(dtrAnagrax("an_dtins")) = NTSCDate("01/01/1900") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453072400523913, "--> la data inserimento anagrafica"))
                bOk = False
            End If

            If Not bOk Then

                strbLogCliente.AppendLine(oApp.Tr(Me, 130453161750717050, "Il cliente corrispondente al conto esterno " & _
                            " (|" & strContoCliente & "|) non verrà importato in quanto mancano:"))
                strbLogCliente.AppendLine(strbMiss.ToString())

            End If

            Return bOk

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Imports the selected transit customers of one firm. Ledger, PDC code, the partite and
    ''' scadenze flags and the account multiplier are read once; then for each customer it checks
    ''' whether it was already imported, validates it, computes its account number, creates it (as a
    ''' CRM lead when the firm uses CRM) and writes the Business account back to the transit row.
    ''' </summary>
    Public Overridable Function ImportaAnagrax(ByVal strDatabaseSQLConn As String, ByVal strBusDitta As String, _
                                   ByVal dttOpzioniValori As DataTable, _
                                    ByVal strbMess As StringBuilder, ByVal strbLog As StringBuilder) As Boolean


        Dim dttAnagrax As DataTable = Nothing
        Dim arrAnagraxDaImportare() As DataRow = Nothing
        Dim nConto As Integer = 0, nMastro As Integer = 0, dttTmp As New DataTable()
        Dim nMoltiplicatoreContoMastro As Integer = 0
        Dim nAnagraxLetti As Integer = 0, nAnagraxScartati As Integer = 0, nAnagraxImportati As Integer = 0
        Dim strPDC As String = "", strGestitoAPartite As String = "N", strGestitoAScadenze As String = "N"
        Dim lNumeroMax As Integer = 0, bClienteImportato As Boolean = False
        Dim strbLogCliente As New StringBuilder()
        Dim strContoCliente As String = ""


        Try

            dttAnagrax = GetAnagraxPerDitta(strDatabaseSQLConn, strBusDitta)

            arrAnagraxDaImportare = dttAnagrax.Select("xx_sel='S'")

            nAnagraxLetti = arrAnagraxDaImportare.Length

            If nAnagraxLetti = 0 Then
                strbMess.AppendLine(oApp.Tr(Me, 130447083199796386, "CLIENTI:"))
                strbMess.AppendLine(oApp.Tr(Me, 130498183416156396, "   --> non ci sono i dati da importare"))
                Return True
            End If

            ' Opzioni
            nMastro = NTSCInt(dttOpzioniValori.Select("bus_opnome = " & CStrSQL(OPZIONE_MASTRO))(0)("bus_opvalore"))

            ' Dati obbligatori della ditta
            dttTmp = dctDatiDitta(strBusDitta)
            ' The firm must be a key of dctDatiDitta, which holds when this runs from
            ' ImportaDatiEsterni because that loop iterates those keys.
            strPDC = NTSCStr(dttTmp.Rows(0)("tb_azcodpcon"))
            ' tb_ventil and tb_azgestscad values "C" or "S" set the matching flag to "S"; any
            ' other value leaves "N".
            Select Case NTSCStr(dttTmp.Rows(0)("tb_ventil"))
                Case "C", "S"
                    strGestitoAPartite = "S"
            End Select
            Select Case NTSCStr(dttTmp.Rows(0)("tb_azgestscad"))
                Case "C", "S"
                    strGestitoAScadenze = "S"
            End Select

            ' Without a multiplier every selected customer is counted as rejected and the loop
            ' below is skipped, but the summary is still written.
            If Not GetMoltiplicatoreConto(strPDC, nMoltiplicatoreContoMastro, strbLog) Then
                nAnagraxScartati = arrAnagraxDaImportare.Length
            End If

            If nAnagraxScartati <> arrAnagraxDaImportare.Length Then

                For Each drwAnagrax As DataRow In arrAnagraxDaImportare

                    strbLogCliente = New StringBuilder()
                    strContoCliente = NTSCStr(drwAnagrax("an_contox"))
                    bClienteImportato = False

                    ' Controllo preliminare se esiste già un cliente importato con lo stesso conto
                    If oCldImpo.IsClienteImportato(strBusDitta, strContoCliente, nConto) Then
                        ' IsClienteImportato returns the existing Business account through nConto,
                        ' used in this message; the transit row then gets status "X".
                        strbLogCliente.AppendLine(oApp.Tr(Me, 130451572610749978, "Il cliente corrispondente al conto esterno " & _
                                 " (|" & strContoCliente & _
                                 "|) è già stato importato in Business con il codice (|" & _
                                 nConto & "|)."))
                        nAnagraxScartati += 1
                        oCldImpo.UpdateStatusClienteEsterno(strDatabaseSQLConn, strBusDitta, strContoCliente, "X")
                    Else
                        If ControllaCampiObbligatoriAnagrax(drwAnagrax, strbLogCliente) Then
                            ' Per calcolare il numero conto aggiungo 2 livelli al mastro
                            ' Da non confondere con la struttura del PDC
                            lNumeroMax = ocldBase.LegNuma(strBusDitta, "CC", "", nMastro, True)
                            ' Account number = ledger × multiplier + next number of counter "CC"
                            ' for that ledger. Example: ledger 12, multiplier 100000, counter 37 →
                            ' 1200037. The counter is advanced through AggNuma only after a
                            ' successful import, so a failed customer leaves its number to the
                            ' next one.
                            nConto = (nMastro * nMoltiplicatoreContoMastro) + lNumeroMax

                            If ImportaCliente(strBusDitta, nMastro, nConto, strPDC, strGestitoAPartite, strGestitoAScadenze, _
                                                drwAnagrax, strbLogCliente) Then
                                bClienteImportato = True
                                nAnagraxImportati += 1

                                ' Aggiornamento contatore conto cliente corretto
                                Dim strLogNuma As String = ""
                                ' Any message AggNuma returns in strLogNuma goes to the run log,
                                ' not to this customer's log.
                                ocldBase.AggNuma(strBusDitta, "CC", "", nMastro, lNumeroMax, False, True, strLogNuma)
                                If Not strLogNuma = "" Then
                                    strbLog.AppendLine(strLogNuma)
                                End If

                            Else
                                nAnagraxScartati += 1
                            End If
                        Else
                            ' Dati obbligatori dell'anagrafica non validi
                            nAnagraxScartati += 1
                            oCldImpo.UpdateStatusClienteEsterno(strDatabaseSQLConn, strBusDitta, strContoCliente, "E")
                        End If
                    End If

                    ' Aggiornamento riferimenti cliente creato o ajiornato in Business
                    If bClienteImportato Then
                        ' Write-back happens only for customers created in this pass; if it fails,
                        ' the failure is logged but the customer stays counted as imported.
                        If Not oCldImpo.SetRifBusPerClienteEsterno(strDatabaseSQLConn, strBusDitta, strContoCliente, _
                                                                nConto) Then
                            strbLogCliente.AppendLine(oApp.Tr(Me, 130410048084561264, "I riferimenti della importazione del conto esterno " & _
                             " (|" & strContoCliente & _
                             "|) creato in Business con il codice (|" & _
                             nConto & "|) non sono stati impostato sulla riga del cliente."))
                        End If
                    End If

                    ' Scrivo il log
                    If strbLogCliente.Length <> 0 Then strbLog.AppendLine(strbLogCliente.ToString())

                Next
            End If

            strbMess.AppendLine(oApp.Tr(Me, 130498065339162521, "CLIENTI:"))
            strbMess.AppendLine(oApp.Tr(Me, 130498183838039496, "   --> elaborato " & nAnagraxLetti & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498069061409638, "   --> scartato " & nAnagraxScartati & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498069498602734, "   --> importato " & nAnagraxImportati & " righe"))
            ' Extra blank line after the customer summary; ImportaDatiEsterni adds one more
            ' between sections.
            strbMess.AppendLine()

            Return True

        Catch err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Checks referenced codes (log only), then uses the firm's xx_buscrm flag to choose between
    ''' creating the customer as a CRM lead with strDefaultUserCrm and creating it directly,
    ''' returning the data layer's result as is. xx_buscrm is set for every firm kept in
    ''' dctDatiDitta by ControllaCRMsuDitta during TestPreImporta.
    ''' </summary>
    Public Overridable Function ImportaCliente(ByVal strBusDitta As String, ByVal nMastro As Integer, ByVal lConto As Integer, _
                                               ByVal strPDC As String, ByVal strGestitoAPartite As String, ByVal strGestitoAScadenze As String, _
                                                ByVal dtrCliente As DataRow, ByVal strbLog As StringBuilder) As Boolean

        Dim bRis As Boolean = True
        Dim bUsaCRM As Boolean = False, dttDatiDitta As DataTable = Nothing

        Try

            TestEntitaReferenziateDaAnagrax(strBusDitta, dtrCliente, strbLog)

            dttDatiDitta = dctDatiDitta(strBusDitta)
            bUsaCRM = CType(dttDatiDitta.Rows(0)("xx_buscrm"), Boolean)

            If bUsaCRM Then
                bRis = oCldImpo.ImportaClienteCreaLead(strBusDitta, strDefaultUserCrm, nMastro, lConto, strPDC, strGestitoAPartite, strGestitoAScadenze, dtrCliente)
            Else
                bRis = oCldImpo.ImportaCliente(strBusDitta, nMastro, lConto, strPDC, strGestitoAPartite, strGestitoAScadenze, dtrCliente)
            End If

            Return bRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

#End Region

#Region " Importa Destinazioni Diverse "

    ''' <summary>
    ''' Pass-through to oCldImpo.GetDestdivxPerData; its table is returned as is.
    ''' </summary>
    Public Overridable Function GetDestdivxFiltrato(ByVal strDatabaseSQLConn As String, ByVal strTipoDato As String, _
                                                    ByVal dtDaData As Date, ByVal dtAData As Date) As DataTable

        ' funzione che ritorna le ditte filtrate dall'user
        Dim dttRis As DataTable = Nothing

        Try

            dttRis = oCldImpo.GetDestdivxPerData(strDatabaseSQLConn, strTipoDato, dtDaData, dtAData)

            Return dttRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns the transit destinations of one firm; ImportaDestdivx selects those with xx_sel='S'.
    ''' </summary>
    Public Overridable Function GetDestdivxPerDitta(ByVal strDatabaseSQLConn As String, ByVal strDittaBus As String) As DataTable

        Dim dttRis As DataTable = Nothing

        Try

            dttRis = oCldImpo.GetDestdivxPerDitta(strDatabaseSQLConn, strDittaBus)

            Return dttRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Returns the smallest positive code that is neither reserved nor already in the given list.
    ''' Example: list {1, 2, 3} → 4; list 1 to 100 → 105, because 101 to 104 are reserved. Zero is
    ''' returned only if the loop runs to its end.
    ''' </summary>
    Public Overridable Function GetCoddest(ByVal lstDestinazioniPerConto As List(Of Integer)) As Integer

        Dim nMaxCoddest As Integer = 0

        Try

            For nCoddest As Integer = 1 To 999999999
                If Not (lstDestRiservate.Contains(nCoddest)) AndAlso _
                        Not (lstDestinazioniPerConto.Contains(nCoddest)) Then
                    nMaxCoddest = nCoddest
                    Exit For
                End If
            Next

            Return nMaxCoddest

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Logs unknown state, zone and carrier codes of a destination; the state is looked up without
    ''' the firm id, zone and carrier with it, and ImportaDestinazione does not use the result.
    ''' </summary>
    Public Overridable Function TestEntitaReferenziateDaDestdivx(ByVal strBusDitta As String, ByVal dtrDestinazione As DataRow, _
                                                ByVal strbLog As StringBuilder) As Boolean

        Dim strCodice As String = ""

        Try

            ''-- TABSTAT
            strCodice = NTSCStr(dtrDestinazione("dd_stato"))
            ValidaCodiceEntita(strBusDitta, strCodice, False, "TABSTAT", "S", oApp.Tr(Me, 130413364188422475, "stato"), strbLog)

            ''-- TABZONE
            strCodice = NTSCStr(dtrDestinazione("dd_codzona"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABZONE", "N", oApp.Tr(Me, 130413364480924347, "zona"), strbLog)

            ''-- TABVETT
            strCodice = NTSCStr(dtrDestinazione("dd_vett"))
            ValidaCodiceEntita(strBusDitta, strCodice, True, "TABVETT", "N", oApp.Tr(Me, 130413364367017368, "vettore"), strbLog)

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Required destination data: firm, external account and external destination code (neither
    ''' blank nor "0"), at least one of the two name lines, and an insertion date other than the
    ''' placeholder; all gaps are logged under one heading.
    ''' </summary>
    Public Overridable Function ControllaCampiObbligatoriDestdivx(ByVal dtrDestdivx As DataRow, _
                                                                  ByVal strbLogDest As StringBuilder) As Boolean

        Dim bOk As Boolean = True
        Dim strbMiss As New StringBuilder()
        Dim strContoCliente As String = ""
        Dim strcoddestx As String = ""

        Try

            strContoCliente = NTSCStr(dtrDestdivx("dd_contox"))
            strcoddestx = NTSCStr(dtrDestdivx("dd_coddestx"))


            ' Dati obbligatori della destinazione
            If NTSCStr(dtrDestdivx("codditt")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453098388593750, "--> la ditta"))
                bOk = False
            End If
            If strContoCliente.Trim.Length = 0 OrElse NTSCStr(dtrDestdivx("dd_contox")) = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453098412812596, "--> il conto cliente"))
                bOk = False
            End If
            If strcoddestx.Trim.Length = 0 OrElse NTSCStr(dtrDestdivx("dd_coddestx")) = "0" Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453098813947418, "--> il codice destinazione"))
                bOk = False
            End If
            If NTSCStr(dtrDestdivx("dd_nomdest")).Trim.Length = 0 AndAlso NTSCStr(dtrDestdivx("dd_nomdest2")).Trim.Length = 0 Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453098435783698, "--> la ragione sociale."))
                bOk = False
            End If

            ' Gestione dati obbligatori di sistema
            If NTSCDate(dtrDestdivx("dd_dtins")) = NTSCDate("01/01/1900") Then
                strbMiss.AppendLine(oApp.Tr(Me, 130453099637156706, "--> la data inserimento destinazione"))
                bOk = False
            End If

            If Not bOk Then

                strbLogDest.AppendLine(oApp.Tr(Me, 130453161802594374, "Destinazione diversa " & "'|" & strcoddestx & "'|" & _
                                                       " del cliente " & "'|" & strContoCliente & "'|:|" & _
                                                       " non verrà importata in quanto mancano:"))
                strbLogDest.AppendLine(strbMiss.ToString())

            End If

            Return bOk

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Imports the selected transit destinations of one firm in three steps: drop rows whose
    ''' customer has no Business account and copy that account into an_conto; build, per account,
    ''' the list of destination codes already used in Business (dctDestPerConto); then for each
    ''' remaining row either recognise it as already imported or allocate a free code and create it.
    ''' </summary>
    Public Overridable Function ImportaDestdivx(ByVal strDatabaseSQLConn As String, ByVal strBusDitta As String, _
                                                 ByVal strbMess As StringBuilder, ByVal strbLog As StringBuilder) As Boolean

        Dim dttDestdivx As DataTable = Nothing, arrDestinazioniDaImportare() As DataRow = Nothing
        Dim nDestinazioniLette As Integer = 0, nDestinazioniScartate As Integer = 0, nDestinazioniImportate As Integer = 0
        Dim bDestinazioneImportata As Boolean = False
        Dim dttContiDestDiverse As DataTable = Nothing
        Dim arrDestinazioniImportate() As DataRow = Nothing
        Dim dttDestDiverseCliente As New DataTable()

        Try

            dttDestdivx = GetDestdivxPerDitta(strDatabaseSQLConn, strBusDitta)
            arrDestinazioniDaImportare = dttDestdivx.Select("xx_sel='S'")
            nDestinazioniLette = arrDestinazioniDaImportare.Length

            If nDestinazioniLette = 0 Then
                strbMess.AppendLine(oApp.Tr(Me, 130410913294529085, "DESTINAZIONI:"))
                strbMess.AppendLine(oApp.Tr(Me, 130498184476020495, "   --> non ci sono i dati da importare"))
                Return True
            End If

            ' Ciclo di verifica esistenza conti delle righe importate
            For Each drwDestinazione As DataRow In arrDestinazioniDaImportare
                ' Verifica conto di importazione
                If NTSCInt(drwDestinazione("est_conto")) = 0 AndAlso NTSCInt(drwDestinazione("bus_conto")) = 0 Then
                    strbLog.AppendLine(oApp.Tr(Me, 130413334292760941, "La destinazione diversa '|" & NTSCStr(drwDestinazione("dd_coddestx")) & "'|" & _
                                            "del cliente '|" & NTSCStr(drwDestinazione("dd_contox")) & "'|" & _
                                            " non verrà importata in Business in quanto il codice cliente non è stato ancora importato."))
                    drwDestinazione("xx_sel") = "N"
                    nDestinazioniScartate += 1
                Else
                    ' The external account takes precedence over the internal one; copying it into
                    ' an_conto lets the later steps read a single column.
                    If NTSCInt(drwDestinazione("est_conto")) <> 0 Then
                        ' Conto esterno
                        drwDestinazione("an_conto") = NTSCInt(drwDestinazione("est_conto"))
                    Else
                        '  Conto interno
                        drwDestinazione("an_conto") = NTSCInt(drwDestinazione("bus_conto"))
                    End If
                End If
            Next

            arrDestinazioniDaImportare = dttDestdivx.Select("xx_sel='S'")

            If Not arrDestinazioniDaImportare.Length = 0 Then

                ' Each transit account returned here is mapped to its Business account through the
                ' first selected row with the same dd_contox, and that account's list of used
                ' codes is built or extended.
                dttContiDestDiverse = oCldImpo.GetContiDelleDestinazioniDaImportare(strDatabaseSQLConn, strBusDitta)

                For Each drwConti As DataRow In dttContiDestDiverse.Rows
                    Dim strContox As String = NTSCStr(drwConti("dd_contox"))
                    Dim arrDest() As DataRow = dttDestdivx.Select("xx_sel='S' AND dd_contox = " & CStrSQL(strContox))

                    If arrDest.Length > 0 Then
                        Dim nConto As Integer = NTSCInt(arrDest(0)("an_conto"))
                        Dim lstDestinazioniPerConto As List(Of Integer) = Nothing

                        ' A list created earlier in the object's life is reused, and codes already
                        ' in it are not added a second time.
                        If Not dctDestPerConto.ContainsKey(nConto) Then
                            lstDestinazioniPerConto = New List(Of Integer)
                            dctDestPerConto.Add(nConto, lstDestinazioniPerConto)
                        Else
                            lstDestinazioniPerConto = dctDestPerConto(nConto)
                        End If

                        dttDestDiverseCliente = oCldImpo.GetDestinazioniDiverse(strBusDitta, nConto)
                        For Each drwDestCliente As DataRow In dttDestDiverseCliente.Rows
                            If Not lstDestinazioniPerConto.Contains(NTSCInt(drwDestCliente("dd_coddest"))) Then
                                lstDestinazioniPerConto.Add(NTSCInt(drwDestCliente("dd_coddest")))
                            End If
                        Next
                    End If

                Next


                arrDestinazioniImportate = dttDestdivx.Select("xx_sel='S'")
                For Each drwDestinazione As DataRow In arrDestinazioniImportate

                    Dim strbLogDest As New StringBuilder()
                    Dim arrDest() As DataRow = Nothing
                    Dim lContoCliente As Integer = 0
                    Dim lstDestinazioniPerConto As List(Of Integer) = Nothing
                    Dim nCoddest As Integer = 0
                    Dim strCoddestEx As String = ""

                    bDestinazioneImportata = False

                    lContoCliente = NTSCInt(drwDestinazione("an_conto"))
                    ' A code is proposed before validation; it is replaced by the existing code
                    ' when the destination turns out to be already imported.
                    lstDestinazioniPerConto = dctDestPerConto(lContoCliente)
                    nCoddest = GetCoddest(lstDestinazioniPerConto)
                    strCoddestEx = NTSCStr(drwDestinazione("dd_coddestx"))

                    If ControllaCampiObbligatoriDestdivx(drwDestinazione, strbLogDest) Then

                        dttDestDiverseCliente = oCldImpo.GetDestinazioniDiverse(strBusDitta, lContoCliente)
                        ' An already imported destination is recognised by account plus dd_turno
                        ' equal to the external destination code; Business destinations are read
                        ' again for each row.
                        arrDest = dttDestDiverseCliente.Select("dd_conto = " & lContoCliente & " AND dd_turno = " & CStrSQL(strCoddestEx))

                        If arrDest.Length > 0 Then
                            nCoddest = NTSCInt(arrDest(0)("dd_coddest"))
                            strbLogDest.AppendLine(oApp.Tr(Me, 130452162447236462, "Destinazione diversa " & "'|" & strCoddestEx & "'|" & _
                                                      " del cliente " & "'|" & NTSCStr(drwDestinazione("dd_contox")) & "'|:|" & _
                                                      "  è già stata importata in Business con il codice cliente/destinazione" & _
                                                      "(|" & lContoCliente & "|/|" & nCoddest & "|)."))
                            nDestinazioniScartate += 1
                            ' Status "X" marks the transit destination as already present; "E" is
                            ' used below for validation failures.
                            oCldImpo.UpdateStatusDestEsterna(strDatabaseSQLConn, strBusDitta, NTSCStr(drwDestinazione("dd_contox")), _
                                                                strCoddestEx, "X")
                        Else
                            If ImportaDestinazione(strBusDitta, nCoddest, drwDestinazione, strbLogDest) Then
                                bDestinazioneImportata = True
                                nDestinazioniImportate += 1
                                ' Aggiorno la destinazione
                                lstDestinazioniPerConto.Add(nCoddest)
                                drwDestinazione("xx_sel") = "N"
                            Else
                                nDestinazioniScartate += 1
                            End If
                        End If

                        ' Aggiornamento riferimenti destinazione creata in Business
                        If bDestinazioneImportata Then
                            ' Write-back only for destinations created in this pass; if it fails,
                            ' the failure is logged but the destination stays counted as imported.
                            If Not oCldImpo.SetRifBusPerDestEsterna(strDatabaseSQLConn, strBusDitta, NTSCStr(drwDestinazione("dd_contox")), lContoCliente, _
                                                                    strCoddestEx, nCoddest) Then
                                strbLogDest.AppendLine(oApp.Tr(Me, 130413347553268289, "Il riferimento della destinazione " & "'|" & nCoddest & "|'" & _
                                            " creata in Business per il conto cliente '|" & lContoCliente & "|'" & " non è stato impostato sulla riga della destinazione."))
                            End If
                        End If
                    Else
                        nDestinazioniScartate += 1
                        oCldImpo.UpdateStatusDestEsterna(strDatabaseSQLConn, strBusDitta, NTSCStr(drwDestinazione("dd_contox")), _
                                                                strCoddestEx, "E")
                    End If

                    ' Scrivo il log
                    If strbLogDest.Length <> 0 Then strbLog.AppendLine(strbLogDest.ToString())

                Next
            End If

            strbMess.AppendLine(oApp.Tr(Me, 130498072789582358, "DESTINAZIONI:"))
            strbMess.AppendLine(oApp.Tr(Me, 130498184540396731, "   --> elaborato " & nDestinazioniLette & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498072805988818, "   --> scartato " & nDestinazioniScartate & " righe"))
            strbMess.AppendLine(oApp.Tr(Me, 130498072824270302, "   --> importato " & nDestinazioniImportate & " righe"))

            Return True

        Catch err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Checks referenced codes (log only), then uses the firm's xx_buscrm flag to choose between
    ''' the lead-creating import with strDefaultUserCrm and the direct one; the code allocated by
    ''' GetCoddest is passed as lCoddest.
    ''' </summary>
    Public Overridable Function ImportaDestinazione(ByVal strBusDitta As String, ByVal lCoddest As Integer, _
                                               ByVal dtrDestinazione As DataRow, ByVal strbLogDest As StringBuilder) As Boolean

        Dim bRis As Boolean = True
        Dim bUsaCRM As Boolean = False, dttDatiDitta As DataTable = Nothing

        Try

            TestEntitaReferenziateDaDestdivx(strBusDitta, dtrDestinazione, strbLogDest)

            dttDatiDitta = dctDatiDitta(strBusDitta)
            bUsaCRM = CType(dttDatiDitta.Rows(0)("xx_buscrm"), Boolean)

            If bUsaCRM Then
                bRis = oCldImpo.ImportaDestinazioneCreaLead(strBusDitta, strDefaultUserCrm, lCoddest, dtrDestinazione)
            Else
                bRis = oCldImpo.ImportaDestinazione(strBusDitta, lCoddest, dtrDestinazione)
            End If

            Return bRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Entry point of a run. strbMess receives a new builder for the summary while strbLog gathers
    ''' details; data are imported only when TestPreImporta passes, and the return value reports
    ''' only that. When the detail log is not empty, a file
    ''' BSECIMPO_&lt;yyyyMMdd_HHmmss&gt;_&lt;user&gt;.log holding the summary, a separator and the
    ''' details is written, and its name and bLogEsiste are returned.
    ''' </summary>
    Public Overridable Function Importa(ByVal strDatabaseSQLConn As String, ByVal dttOpzioniValori As DataTable, _
                                        ByRef bLogEsiste As Boolean, ByRef strNomeFileLog As String, _
                                        ByRef strbMess As StringBuilder) As Boolean

        Dim strbMess1 As New StringBuilder
        Dim strbLog As New StringBuilder
        Dim bImportato As Boolean = False

        Try
            ' The caller's builder is replaced, so text the caller put into it beforehand is not
            ' part of the returned summary.
            strbMess = New StringBuilder()

            If TestPreImporta(strDatabaseSQLConn, dttOpzioniValori, strbLog) Then
                ImportaDatiEsterni(strDatabaseSQLConn, dttOpzioniValori, strbMess, strbLog)
                bImportato = True
            End If

            If strbLog.Length <> 0 Then
                strbMess1 = New StringBuilder
                strbMess1.Append(strbMess.ToString())
                strbMess1.AppendLine("--------------------------------------------------------------------")
                strbMess1.Append(strbLog.ToString())
                ' This pattern is what GetFilenameUltimoLog parses: after the prefix, the first
                ' two underscore-separated parts must be the date and time digits.
                strNomeFileLog = "BSECIMPO_" & Now.ToString("yyyyMMdd_HHmmss") & "_" & oApp.User.Nome & ".log"
                ScriviLog(strbMess1.ToString(), strNomeFileLog)
                bLogEsiste = True
            End If

            Return bImportato

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' For each firm kept in dctDatiDitta, runs customers, then destinations, then commitments,
    ''' separating sections with blank lines. The later steps reject rows whose customer or
    ''' destination cannot be found, so this order gives records created earlier in the pass a
    ''' chance to be found. Step results are not checked; the method returns True whenever no
    ''' exception escapes.
    ''' </summary>
    Public Overridable Function ImportaDatiEsterni(ByVal strDatabaseSQLConn As String, ByVal dttOpzioniValori As DataTable, _
                                        ByVal strbMess As StringBuilder, ByVal strbLog As StringBuilder) As Boolean

        Try

            For Each strBusDitta As String In dctDatiDitta.Keys

                ImportaAnagrax(strDatabaseSQLConn, strBusDitta, dttOpzioniValori, strbMess, strbLog)

                strbMess.AppendLine()

                ImportaDestdivx(strDatabaseSQLConn, strBusDitta, strbMess, strbLog)

                strbMess.AppendLine()

                ImportaImpegni(strDatabaseSQLConn, strBusDitta, dttOpzioniValori, strbMess, strbLog)

                strbMess.AppendLine()

            Next

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Prepares a run: loads the transit firms, keeps in dctDatiDitta those present in Business,
    ''' checks options (ending the whole run if some firm has neither its own nor the general
    ''' options), builds the per-firm option table returned through dttOpzioniValori, drops firms
    ''' with invalid option values or with CRM but no default CRM user, and fails when no firm
    ''' remains.
    ''' </summary>
    Public Overridable Function TestPreImporta(ByVal strDatabaseSQLConn As String, ByRef dttOpzioniValori As DataTable, _
                                               ByVal strbLog As StringBuilder) As Boolean

        Dim bRis As Boolean = False, dttDitte As DataTable = Nothing, dttOpzioni As DataTable = Nothing
        Dim lstDitteMancanti As New List(Of String)()

        Try

            dttDitte = oCldImpo.GetDitteDBTransito(strDatabaseSQLConn)
            ' Working columns: bus_opzioni receives "S" (own options) or "G" (general options)
            ' from ControllaPresenzaOpzioni; bus_opzioni_validate is written by ValidaOpzioni,
            ' whose False rows are removed from dctDatiDitta.
            dttDitte.Columns.Add("bus_opzioni", GetType(String))
            dttDitte.Columns.Add("bus_opzioni_validate", GetType(Boolean))
            dttDitte.Columns("bus_opzioni_validate").DefaultValue = True

            ' Firms missing from Business are only reported; the run continues with the firms
            ' found.
            If ControllaPresenzaDitte(dttDitte, lstDitteMancanti) Then
                If lstDitteMancanti.Count > 0 Then
                    strbLog.AppendLine(oApp.Tr(Me, 130447083526677662, "Nessun dato delle seguenti ditte:"))
                    For Each strDittaMancante As String In lstDitteMancanti
                        strbLog.AppendLine("-->'" & strDittaMancante & "'")
                    Next
                    strbLog.AppendLine(oApp.Tr(Me, 130486153527214317, " verrà importato in quanto queste ditte non sono presenti nell'azienda '|" & oApp.Db.Nome & "|' di Business."))
                End If
            Else
                Return False
            End If


            ' Option checks run only when some firm was found; a False from
            ' ControllaPresenzaOpzioni stops the run for every firm.
            If Not dctDatiDitta.Count = 0 Then

                If Not ControllaPresenzaOpzioni(dttDitte, dttOpzioni, strbLog) Then Return False

                ' Creo la corrispondenza tra opzione e ditta
                dttOpzioniValori = CreaCorrispondenzaOpzioniDitta(dttDitte, dttOpzioni)

                ValidaOpzioni(dttOpzioniValori, dttDitte, strbLog)
            End If

            If Not dctDatiDitta.Count = 0 Then
                ControllaCRMsuDitta(strbLog)
            End If

            If dctDatiDitta.Count = 0 Then
                strbLog.AppendLine(oApp.Tr(Me, 130410789969677311, "L'importazione non verrà effetuata in quanto non ci sono le ditte conforme a tutte le regole del test pre-importa."))
                Return False
            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' For each firm, tests mask 32 of ModuliExtDittaDitt and mask 8 of ModuliSupDittaDitt; when
    ''' either is set the firm counts as using CRM and its xx_buscrm becomes True, provided
    ''' strDefaultUserCrm is not blank. Firms with CRM but no default user are logged and removed
    ''' only after the loop, since a Dictionary cannot be changed while its keys are enumerated.
    ''' </summary>
    Public Overridable Sub ControllaCRMsuDitta(ByVal strbMess As StringBuilder)

        ' Relativamente a ciascuna ditta, controllo se è attivo un modulo CRM

        Dim lstDitteSenzaDefaultCrm As New List(Of String)()

        Try

            Dim dttTmp As DataTable = Nothing

            For Each strDitta As String In dctDatiDitta.Keys

                dttTmp = dctDatiDitta(strDitta)

                If Not (ModuliExtDittaDitt(strDitta) And 32) = 0 _
                        OrElse Not (ModuliSupDittaDitt(strDitta) And 8) = 0 Then

                    If Not strDefaultUserCrm.Trim.Length = 0 Then
                        dttTmp.Rows(0)("xx_buscrm") = True
                    Else
                        ' Ditta da non importare perchè ha installato un CRM e non c'è un default CRM
                        lstDitteSenzaDefaultCrm.Add(strDitta)
                        strbMess.AppendLine(oApp.Tr(Me, 130610365942901940, "Sulla ditta |" & strDitta & "| è attivo uno dei moduli CRM e non e stato definito un utente CRM di default." & _
                                                                           "Nessun dato di questa ditta verrà importato in quanto non è possibile una eventuale creazione dei lead."))
                    End If
                Else
                    dttTmp.Rows(0)("xx_buscrm") = False
                End If

            Next

            For Each strDittaSenzaCrmDefault As String In lstDitteSenzaDefaultCrm
                dctDatiDitta.Remove(strDittaSenzaCrmDefault)
            Next

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the firm in TABANAZ, returning its data in dttAnaz; the added xx_buscrm column is
    ''' filled later by ControllaCRMsuDitta and read by ImportaCliente and ImportaDestinazione.
    ''' </summary>
    Public Overridable Function VerificaPresenzaDittaInBusiness(ByVal strDitta As String, ByRef dttAnaz As DataTable) As Boolean

        Try

            If Not ocldBase.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", dttOut:=dttAnaz) _
                OrElse dttAnaz Is Nothing _
                OrElse dttAnaz.Rows.Count <= 0 Then
                Return False
            End If

            ' Pezza temporanea
            dttAnaz.Columns.Add("xx_buscrm", GetType(Boolean))

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' The ledger must exist in TABMAST for the given PDC (passed as strPar1) and have tb_tipomast
    ''' "C"; each failure adds its own line to strbMastro, which ValidaOpzioni shows under the
    ''' ledger heading.
    ''' </summary>
    Public Overridable Function ValidateMastro(ByVal strPDC As String, ByVal nMastro As Integer, ByVal strbMastro As StringBuilder) As Boolean

        Dim dttTmp As New DataTable

        Try

            If ocldBase.ValCodiceDb(NTSCStr(nMastro), "", "TABMAST", "N", dttOut:=dttTmp, strPar1:=strPDC) _
                AndAlso Not dttTmp Is Nothing AndAlso dttTmp.Rows.Count > 0 Then

                If Not NTSCStr(dttTmp.Rows(0)("tb_tipomast")) = "C" Then

                    strbMastro.AppendLine(oApp.Tr(Me, 130409862055089433, "Il mastro '|" & nMastro & "|' letto dall'opzione di registro " & _
                                                                     "non è un mastro tipo 'C'."))
                    Return False

                End If

            Else

                strbMastro.AppendLine(oApp.Tr(Me, 130409862522592425, "Il mastro '|" & nMastro & "|' letto dall'opzione di registro " & _
                                                                     "non è esistente."))
                Return False

            End If

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Splits the transit firms into those found in Business, added to dctDatiDitta with their
    ''' TABANAZ data on first occurrence only, and those not found, added once each to
    ''' lstDitteMancanti. Returns True whenever no exception escapes.
    ''' </summary>
    Public Overridable Function ControllaPresenzaDitte(ByVal dttDitte As DataTable, ByVal lstDitteMancanti As List(Of String)) As Boolean

        Dim dttAnaz As DataTable = Nothing
        Dim strBaseIdDitta As String = ""

        Try

            For Each drwDitta As DataRow In dttDitte.Rows

                strBaseIdDitta = NTSCStr(drwDitta("codditt"))
                ' A new table per firm, because the table passed to
                ' VerificaPresenzaDittaInBusiness is the one stored in the dictionary.
                dttAnaz = New DataTable

                If VerificaPresenzaDittaInBusiness(strBaseIdDitta, dttAnaz) Then
                    If Not dctDatiDitta.ContainsKey(strBaseIdDitta) Then
                        ' Carico la tabella, successivamente andra fatta la verifica che le ditte abbiano tutte le opzioni obbligatorie
                        dctDatiDitta.Add(strBaseIdDitta, dttAnaz)
                    End If
                Else
                    ' In questo caso la ditta non esiste esattamente come la si è importato nel DB di Transito 
                    ' Bisogna segnalare la ditta sul log e non importare i dati di questa
                    If Not lstDitteMancanti.Contains(strBaseIdDitta) Then lstDitteMancanti.Add(strBaseIdDitta)
                End If

            Next

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Reads all Business options and marks each firm's bus_opzioni: "S" when every required option
    ''' exists under its own firm code, "G" when it does not but every one exists under the general
    ''' code " " (a single space). A firm with neither gets the required option names logged and an
    ''' immediate False, which stops TestPreImporta for all firms.
    ''' </summary>
    Public Overridable Function ControllaPresenzaOpzioni(ByVal dttDitte As DataTable, ByRef dttOpzioni As DataTable, _
                                                         ByVal strbMess As StringBuilder) As Boolean
        Dim bOptOkAllDitte As Boolean = True
        Dim bOptOkOneDitta As Boolean = True

        Try

            ' A blank line separates these messages from earlier ones only when there are earlier
            ' ones.
            If Not strbMess.Length = 0 Then strbMess.AppendLine()

            dttOpzioni = oCldImpo.GetOpzioniBusiness()

            If dttOpzioni Is Nothing OrElse dttOpzioni.Rows.Count = 0 Then
                strbMess.AppendLine(oApp.Tr(Me, 130410133107596090, "Nessun dato di nessuna ditta " & _
                                                                    " verrà importato in quanto non sono state impostate le opzioni di Business " & _
                                                                    "necessarie per l'importazione dati."))
                Return False
            End If

            bOptOkAllDitte = CercaOpzioni(" ", dttOpzioni)

            For Each strDitta As String In dctDatiDitta.Keys

                bOptOkOneDitta = CercaOpzioni(strDitta, dttOpzioni)

                If bOptOkOneDitta Then
                    dttDitte.Select("codditt=" & CStrSQL(strDitta))(0)("bus_opzioni") = "S"
                Else
                    If bOptOkAllDitte Then
                        dttDitte.Select("codditt=" & CStrSQL(strDitta))(0)("bus_opzioni") = "G"
                    Else
                        strbMess.AppendLine(oApp.Tr(Me, 130414255064488339, "Nessun dato della ditta |'" & strDitta & "|' verrà importato in quanto non sono state impostate le opzioni di Business " & _
                                                                            "necessarie per l'importazione dati:"))
                        For Each strOpzione As String In lstOpzioni
                            strbMess.AppendLine("-->" & strOpzione)
                        Next
                        Return False
                    End If
                End If
            Next

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' True when every name in lstOpzioni has at least one row whose rp_idaz equals the given firm
    ''' code; the first missing name returns False, and an empty lstOpzioni gives True.
    ''' </summary>
    Public Overridable Function CercaOpzioni(ByVal strDittaBus As String, ByVal dttOpzioni As DataTable) As Boolean

        Try

            For Each strOpzione As String In lstOpzioni
                If dttOpzioni.Select("rp_idaz=" & CStrSQL(strDittaBus) & " AND " & _
                                        "rp_nomprop=" & CStrSQL(strOpzione)).Length = 0 Then
                    Return False
                End If
            Next

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Builds a flat table with one row per firm and required option (bus_ditta, bus_opnome,
    ''' bus_opvalore). Firms marked "S" take values from their own rows, firms marked "G" from the
    ''' general rows; the choice is per firm, so a firm with only some own options takes all its
    ''' values from the general rows. Firms with any other mark get no rows.
    ''' </summary>
    Public Overridable Function CreaCorrispondenzaOpzioniDitta(ByVal dttDitte As DataTable, ByVal dttOpzioni As DataTable) As DataTable

        Dim dttDittaOpzioneValore As DataTable = Nothing

        Try

            dttDittaOpzioneValore = New DataTable
            dttDittaOpzioneValore.Columns.Add("bus_ditta", GetType(String))
            dttDittaOpzioneValore.Columns.Add("bus_opnome", GetType(String))
            dttDittaOpzioneValore.Columns.Add("bus_opvalore", GetType(String))

            For Each strDitta As String In dctDatiDitta.Keys

                Dim drwDitta As DataRow = dttDitte.Select("codditt = " & CStrSQL(strDitta))(0)
                Dim strVal As String = NTSCStr(drwDitta("bus_opzioni"))

                If strVal = "S" Then ' Presenza corretta delle opzioni
                    For Each strNomeOpzione As String In lstOpzioni
                        Dim dtrDittaOpzioneValore As DataRow = dttDittaOpzioneValore.NewRow()

                        dtrDittaOpzioneValore("bus_ditta") = strDitta
                        dtrDittaOpzioneValore("bus_opnome") = strNomeOpzione

                        ' CercaOpzioni already confirmed a row for each name under this firm code;
                        ' when several rows match, the first is used.
                        dtrDittaOpzioneValore("bus_opvalore") = NTSCStr(dttOpzioni.Select("rp_idaz=" & CStrSQL(strDitta) & " AND " & _
                                    "rp_nomprop=" & CStrSQL(strNomeOpzione))(0)("rp_valprop"))

                        dttDittaOpzioneValore.Rows.Add(dtrDittaOpzioneValore)

                    Next
                ElseIf strVal = "G" Then 'Ditte che usano le opzioni generali
                    For Each strNomeOpzione As String In lstOpzioni
                        Dim dtrDittaOpzioneValore As DataRow = dttDittaOpzioneValore.NewRow()

                        dtrDittaOpzioneValore("bus_ditta") = strDitta
                        dtrDittaOpzioneValore("bus_opnome") = strNomeOpzione

                        dtrDittaOpzioneValore("bus_opvalore") = NTSCStr(dttOpzioni.Select("rp_idaz=' ' AND " & _
                                    "rp_nomprop=" & CStrSQL(strNomeOpzione))(0)("rp_valprop"))

                        dttDittaOpzioneValore.Rows.Add(dtrDittaOpzioneValore)
                    Next
                End If
            Next

            Return dttDittaOpzioneValore

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Checks each firm's option values: the ledger must be numeric and accepted by ValidateMastro
    ''' for the firm's PDC, the series exactly one character, the B/F type numeric and present in
    ''' TABTPBF, and with TCO the season numeric and present in TABSTAG. A failing firm gets
    ''' bus_opzioni_validate False and a message listing the failed options, and is removed from
    ''' dctDatiDitta after the loop.
    ''' </summary>
    Public Overridable Sub ValidaOpzioni(ByVal dttOpzioniValori As DataTable, ByVal dttDitte As DataTable, ByVal strbMess As StringBuilder)

        Dim strValoreOpzione As String = "", strSerieImpo As String = "", strTipoBF As String = "", strStagioneTCO As String = ""
        Dim arrOpzioniStrutturaPDC() As DataRow = Nothing, arrOpzioniSerieImpegno() As DataRow = Nothing
        Dim arrOpzioniTipoBF() As DataRow = Nothing, arrOpzioniStagioneTCO() As DataRow = Nothing
        Dim dttOpzioniTipoBF As New DataTable, dttOpzioniStagioneTCO As New DataTable
        Dim strbMsg As New StringBuilder

        Dim bMastroOk As Boolean = False, bSerieImpoOk As Boolean = False
        Dim bTipBFOk As Boolean = False, bStagTCOOk As Boolean = False
        Dim strMsgIni As String = ""
        Dim arrDitte() As DataRow = Nothing

        Try

            For Each strDittaBus As String In dctDatiDitta.Keys

                bMastroOk = False
                bSerieImpoOk = False
                bTipBFOk = False
                bStagTCOOk = False
                ' strbMsg is cleared per firm, so ledger details of one firm do not appear in the
                ' next firm's message.
                strbMsg.Clear()

                strMsgIni = oApp.Tr(Me, 130410781874469252, "I dati della ditta '|" & strDittaBus & "|' non verranno importati in quanto " & _
                            "per questa ditta le seguenti opzioni non sono valide:")

                ' Mastro cliente
                arrOpzioniStrutturaPDC = dttOpzioniValori.Select("bus_ditta = " & CStrSQL(strDittaBus) & " AND " & _
                                                                "bus_opnome =" & CStrSQL(OPZIONE_MASTRO))
                If arrOpzioniStrutturaPDC.Length > 0 Then
                    strValoreOpzione = NTSCStr(arrOpzioniStrutturaPDC(0)("bus_opvalore"))
                    If IsNumeric(strValoreOpzione) Then
                        If ValidateMastro(NTSCStr(dctDatiDitta(strDittaBus).Rows(0)("tb_azcodpcon")), NTSCInt(strValoreOpzione), strbMsg) Then
                            bMastroOk = True
                        End If
                    End If
                End If

                'Serie impegno cliente
                arrOpzioniSerieImpegno = dttOpzioniValori.Select("bus_ditta = " & CStrSQL(strDittaBus) & " AND " & _
                                                            "bus_opnome =" & CStrSQL(OPZIONE_SERIE_IC))

                If arrOpzioniSerieImpegno.Length > 0 Then
                    strSerieImpo = NTSCStr(arrOpzioniSerieImpegno(0)("bus_opvalore"))
                    ' The series check is on length only: "A" passes, an empty value or "AB"
                    ' fails.
                    If strSerieImpo.Length = 1 Then bSerieImpoOk = True
                End If

                ' Tipo BF cliente
                arrOpzioniTipoBF = dttOpzioniValori.Select("bus_ditta = " & CStrSQL(strDittaBus) & " AND " & _
                                                            "bus_opnome =" & CStrSQL(OPZIONE_TIPOBF_IC))

                If arrOpzioniTipoBF.Length > 0 Then
                    strTipoBF = NTSCStr(arrOpzioniTipoBF(0)("bus_opvalore"))
                    If IsNumeric(strTipoBF) Then
                        If ocldBase.ValCodiceDb(strTipoBF, strDittaBus, "TABTPBF", "N", dttOut:=dttOpzioniTipoBF) _
                            AndAlso Not dttOpzioniTipoBF Is Nothing AndAlso dttOpzioniTipoBF.Rows.Count > 0 Then
                            bTipBFOk = True
                        End If
                    End If
                End If

                ' Stagione TCO 
                If oCleGsor.bModTCO Then
                    arrOpzioniStagioneTCO = dttOpzioniValori.Select("bus_ditta = " & CStrSQL(strDittaBus) & " AND " & _
                                                                "bus_opnome =" & CStrSQL(OPZIONE_STAGIONE_TCO_IMPEGNO))

                    If arrOpzioniStagioneTCO.Length > 0 Then
                        strStagioneTCO = NTSCStr(arrOpzioniStagioneTCO(0)("bus_opvalore"))
                        If IsNumeric(strStagioneTCO) Then
                            If ocldBase.ValCodiceDb(strStagioneTCO, strDittaBus, "TABSTAG", "N", dttOut:=dttOpzioniStagioneTCO) _
                                AndAlso Not dttOpzioniStagioneTCO Is Nothing AndAlso dttOpzioniStagioneTCO.Rows.Count > 0 Then
                                bStagTCOOk = True
                            End If
                        End If
                    End If
                Else
                    ' Without TCO the season is not required, so its flag is set to True.
                    bStagTCOOk = True
                End If

                ' Controllo lo stato dei vari flag, seconlo cui per il momento verrà o meno 
                ' attivata la ditta per l'importazione 
                If bMastroOk AndAlso bSerieImpoOk AndAlso bTipBFOk AndAlso bStagTCOOk Then
                    dttDitte.Select("codditt=" & CStrSQL(strDittaBus))(0)("bus_opzioni_validate") = True
                Else
                    dttDitte.Select("codditt=" & CStrSQL(strDittaBus))(0)("bus_opzioni_validate") = False
                    strbMess.AppendLine(strMsgIni)
                    If bMastroOk = False Then
                        strbMess.AppendLine(oApp.Tr(Me, 130414244821363339, "   - mastro cliente"))
                        ' Only the ledger has detailed reasons, collected from ValidateMastro into
                        ' strbMsg.
                        strbMess.Append(strbMsg.ToString())
                    End If
                    If bSerieImpoOk = False Then strbMess.AppendLine(oApp.Tr(Me, 130447083669180398, "   - impegno cliente"))
                    If bTipBFOk = False Then strbMess.AppendLine(oApp.Tr(Me, 130414245134332089, "   - tipo bolla fattura"))
                    If bStagTCOOk = False Then strbMess.AppendLine(oApp.Tr(Me, 130450688597558485, "   - codice stagione TCO"))
                End If

            Next

            ' Rimuovo dal dictionary le ditte per cui le opzioni non sono valide
            arrDitte = dttDitte.Select("bus_opzioni_validate=False")
            Dim strCodditt As String = ""

            ' Removal runs after the loop over the dictionary keys, since a Dictionary cannot be
            ' changed while enumerated; Remove on a code that is not a key does nothing.
            For Each drwDitta As DataRow In arrDitte
                strCodditt = NTSCStr(drwDitta("codditt"))
                dctDatiDitta.Remove(strCodditt)
            Next

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Blank or "0" codes count as not set and pass. Otherwise ValCodiceDb must return at least one
    ''' row from strNomeTabella, with strTipoCodice passed as given; with bPerDitta the firm code is
    ''' used as archive id, otherwise an empty id is passed. A failure adds one log line naming the
    ''' entity and the code.
    ''' </summary>
    Public Overridable Function ValidaCodiceEntita(ByVal strBusDitta As String, ByVal strCodice As String, _
                                                    ByVal bPerDitta As Boolean, ByVal strNomeTabella As String, _
                                                    ByVal strTipoCodice As String, ByVal strNomeEntita As String, _
                                                    ByVal strbLog As StringBuilder) As Boolean

        Dim strBaseIdArchivio As String = "", dttTrovati As New DataTable

        Try


            If Not (strCodice = "0" OrElse strCodice.Trim.Length = 0) Then

                If bPerDitta Then
                    strBaseIdArchivio = strBusDitta
                End If

                If Not ocldBase.ValCodiceDb(strCodice, strBaseIdArchivio, strNomeTabella, strTipoCodice, _
                                                dttOut:=dttTrovati) _
                    OrElse dttTrovati Is Nothing _
                    OrElse dttTrovati.Rows.Count <= 0 Then
                    strbLog.AppendLine(oApp.Tr(Me, 130409912842289469, "Il codice |" & strNomeEntita & "| '|" & strCodice & "|' non è esistente."))
                    Return False
                End If

            End If


            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

    ''' <summary>
    ''' Creates or overwrites (append False) the named file in strLogFileDir with a fixed header,
    ''' the message and a closing separator; the Finally block closes and disposes the writer
    ''' whether or not writing succeeded.
    ''' </summary>
    Public Overridable Function ScriviLog(ByVal strMessage As String, ByVal strNomeFileLog As String) As Boolean
        Dim objStreamWriter As IO.StreamWriter = Nothing

        Try

            objStreamWriter = New IO.StreamWriter(strLogFileDir & "\" & strNomeFileLog, False)

            objStreamWriter.WriteLine("--------------------------------------------------------------------")
            objStreamWriter.WriteLine(LOG_FILE)
            objStreamWriter.WriteLine("E-COMMERCE: IMPORTAZIONE DATI DAL DB DI TRANSITO")
            objStreamWriter.WriteLine("--------------------------------------------------------------------")
            objStreamWriter.WriteLine(strMessage)
            objStreamWriter.WriteLine("--------------------------------------------------------------------")
            objStreamWriter.Flush()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
        Finally
            If Not objStreamWriter Is Nothing Then
                objStreamWriter.Close()
                objStreamWriter.Dispose()
                objStreamWriter = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Appends each non-blank message raised by oCleGsor to strbTmp, which during ImportaImpegno is
    ''' the log of the commitment being built.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityimpc(ByVal sender As Object, ByRef e As NTSEventArgs)

        ' NOTA BENE
        ' --> Indispensabili per l'ereditarietà

        Try

            If e.Message.Trim.Length > 0 Then
                strbTmp.AppendLine(e.Message)
            End If

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Sub

    ''' <summary>
    ''' Returns the full path of the newest log in strLogFileDir, judged by the timestamp in the
    ''' file name rather than by file dates, or an empty string when no name matches. A name that
    ''' starts with BSECIMPO and ends with .log but lacks the date and time parts, or has them too
    ''' short, throws and reaches the error handler.
    ''' </summary>
    Public Overridable Function GetFilenameUltimoLog() As String

        Dim strRis As String = "", dirDir As IO.DirectoryInfo = Nothing, aryFiles() As IO.FileInfo = Nothing
        Dim dLastData As Date, dData As Date

        Try

            dLastData = NTSCDate("01/01/1900")
            dirDir = New IO.DirectoryInfo(strLogFileDir)
            aryFiles = dirDir.GetFiles()

            For Each objFile As IO.FileInfo In aryFiles
                Dim strNomeFile As String = objFile.Name
                If strNomeFile.StartsWith(LOG_FILE) AndAlso strNomeFile.EndsWith(".log") Then
                    Dim strAnno As String = "", strOra As String = ""
                    ' Split before the first dot, then at underscores: BSECIMPO_<8 digits>_<6
                    ' digits>_user gives the date in part 1 and the time in part 2.
                    Dim aryTmp() As String = strNomeFile.Split("."c)(0).Split("_"c)

                    strAnno = aryTmp(1)
                    strOra = aryTmp(2)

                    dData = New Date(NTSCInt(strAnno.Substring(0, 4)), NTSCInt(strAnno.Substring(4, 2)), NTSCInt(strAnno.Substring(6, 2)), _
                                     NTSCInt(strOra.Substring(0, 2)), NTSCInt(strOra.Substring(2, 2)), NTSCInt(strOra.Substring(4, 2)))

                    ' Strict greater-than: of two files with the same timestamp, the one
                    ' enumerated first is kept.
                    If dData > dLastData Then
                        dLastData = dData
                        strRis = objFile.FullName
                    End If

                End If

            Next

            Return strRis

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))  'tutto il blocco da qua...
            ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))

        End Try

    End Function

#End Region

End Class
