' Handles a grid of work-progress rows in table TTPRIANAX and a second grid of task values in
' table VALTASK. Each TTPRIANAX row books hours and amounts against cost centres, jobs and tasks,
' and carries task remaining quantities and values. Apri or Nuovo load rows through the CLDPMAVUT
' data object using the public filter fields, fill the display columns, store the set in dsShared
' and only then attach the column-change handlers. BeforeColUpdate and AfterColUpdate dispatch by
' reflection to per-column methods, which check codes and recompute hours, amounts and the task
' settlement code pa_PMSALCON through the Sistema* helpers, guarded by the shared
' bInSistemaCampiPM flag. Salva runs TestPreSalva, which rewrites and checks the added or modified
' rows, before writing the table. The hourly rate fields dOp* are read here but not assigned in
' this class, except for the working pair set by TrovaCosPrzOra.
Imports System
Imports System.Data
Imports System.Data.Common

Imports SytaVan.CLN__STD

''' <summary>
''' Overrides Init, Salva, SetDefaultValue, TestPreSalva and the two column-event handlers of
''' CLE__BASE; every other member reaches the data layer only through oCldAvut or ocldBase.
''' </summary>
Public Class CLEPMAVUT
    Inherits CLE__BASE
    'CLASSE DA NON TOCCARE
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                        ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        'impostazione nome DAL specifico della classe Entità!!!
        If strNomeDal = "BD__BASE" Then
            ' Runs before MyBase.Init so the specific name is already in place when the base
            ' initialisation runs; any name other than BD__BASE that was set beforehand is kept.
            strNomeDal = "BDPMAVUT"
        End If

        'ELABORAZIONI CLASSE DI BASE OBBLIGATORIA
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' Falls back to the application's company when none is set; the data-layer calls and the
        ' codditt column default below all use strDittaCorrente as the company key.
        If strDittaCorrente = "" Then strDittaCorrente = App.Ditta

        'inizializzo l'oggetto
        oCldAvut = ocldBase

        'impostazione proprietà CLD
        oCldAvut.Init(oApp)

        ' The typed oCldAvut is taken from ocldBase only after MyBase.Init and is then given oApp,
        ' so every CLDPMAVUT call in this class depends on Init having run first.
        Return True
    End Function


    'INSERIRE NIL CODICE PERSONALIZZATO

    ''''''''''''''''''''''''''''''''''''''''''''''''''
    'variabili per CLDPMAVUT ''''''''''''''''''''''''
    'CLASSI
    Public oCldAvut As CLDPMAVUT

    'Riduzione spazio
    Public bModPM As Boolean
    ''' <summary>
    ''' Read only by Nuovo, which passes it to GetDataNew; Apri does not use it.
    ''' </summary>
    Public bGestTabcont As Boolean
    'Cambio Operaio ad orari rilasciati
    Public bConsentiCambioOperaio As Boolean
    ''' <summary>
    ''' Passed to both GetData and GetDataNew together with the date, job, resource and document
    ''' filters; set it before calling Apri or Nuovo.
    ''' </summary>
    Public strPnint As String
    Public nEscomp As Integer
    ''' <summary>
    ''' Passed to both loads and also to FileSalva and FileCancella, so the same value must be kept
    ''' from load to save.
    ''' </summary>
    Public lIITTPrianax As Integer
    ''' <summary>
    ''' Work-table id passed to both loads and, in TestPreSalva, to Caricattproesebappo,
    ''' TrovaEsecIdDaPriana, LegTasksCompleteDao and ControllaSalconFratelliDao.
    ''' </summary>
    Public lIIttproesebappo As Integer
    ''' <summary>
    ''' Passed to both loads and to the task lookups LegTasksCompleteDao and
    ''' ControllaSalconFratelliDao in TestPreSalva.
    ''' </summary>
    Public lIItttasks As Integer
    Public nCodOperaio As Integer
    ''' <summary>
    ''' When True, TestPreSalva refuses an authorised budget overrun on a task whose release result
    ''' strRes is not S.
    ''' </summary>
    Public bPMSoloTaskRilasciatiOM As Boolean
    ''' <summary>
    ''' Turns on the budget overrun test in TestPreSalva and is also passed to LegTasksCompleteDao
    ''' as an argument.
    ''' </summary>
    Public bPMControllaBaseCostOM As Boolean
    ''' <summary>
    ''' Passed only to GetDataNew, in the argument before bSeomPrevapprovati.
    ''' </summary>
    Public bPMEscludiAnnullati As Boolean
    ''' <summary>
    ''' Passed to FileSalva and FileCancella of the data object and not read anywhere else in this
    ''' class.
    ''' </summary>
    Public strA As String
    ''' <summary>
    ''' Also handed to GetData, GetDataNew, FileSalva and FileCancella.
    ''' </summary>
    Public strListaRkAperti As String 'Lista rk delle notifiche aperte nel giorno lavorativo corrente
    ''' <summary>
    ''' This field and the four below go to GetData and GetDataNew in the order they are declared
    ''' here.
    ''' </summary>
    Public dFQtarim As Decimal
    Public dFWorkrim As Decimal
    Public dFQtadisda As Decimal
    Public dFValdisda As Decimal
    Public dFCostorim As Decimal

    'finestra di selezione budget
    Public strApplicafiltroprevapprovati As String


    '''''''''''''''''''''''''''''''''''''''
    'ref. interna gestioni modale
    Public strFlci As String    'Flag controparte impegni (1=centro di costo,2=+commessa e tipo rec. cost. F,G,H,I,M,N,P,Q,S,U,T oppure tipo rec. budget: M=manodopera)

    '''''''''''''''''''''''''''''''''''''
    'Autorizzo lo specifiactore a svolgere controlli su campi tipo le obbligatorietà richieste in base al tipo di commessa
    Public bObbcomme As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    'ref. interna gestione impostazione costi e prezzi orari
    Public bDatiPMVariati As Boolean

    'flag di servizio per bloccare l'esecuzione dell'evento after col unupdate sui campi dilusso che fa scattare 
    'i programmi pm quando la routine di sistema campi pm è gia in esecuzione
    Public bInSistemaCampiPM As Boolean = False

    'Canto Cosora-Przora in base al tipo record
    Public dOpCosoran As Decimal
    ''' <summary>
    ''' Together with dOpCosoran above, each Cosora/Przora pair holds the hourly cost and price for
    ''' one pa_TIPORE code, its last letter matching the code (n for N, s for S and so on).
    ''' TrovaCosPrzOra copies one pair into dOpCosora and dOpPrzora.
    ''' </summary>
    Public dOpPrzoran As Decimal
    Public dOpCosoras As Decimal
    Public dOpPrzoras As Decimal
    Public dOpCosoraf As Decimal
    Public dOpPrzoraf As Decimal
    Public dOpCosorao As Decimal
    Public dOpPrzorao As Decimal
    Public dOpCosorag As Decimal
    Public dOpPrzorag As Decimal
    Public dOpCosorax As Decimal
    Public dOpPrzorax As Decimal
    Public dOpCosoray As Decimal
    Public dOpPrzoray As Decimal
    Public dOpCosorat As Decimal
    Public dOpPrzorat As Decimal
    Public dOpCosoraq As Decimal
    Public dOpPrzoraq As Decimal
    Public dOpCosorau As Decimal
    Public dOpPrzorau As Decimal
    Public dOpCosorav As Decimal
    Public dOpPrzorav As Decimal
    ''' <summary>
    ''' Working pair written by TrovaCosPrzOra for the row being edited. Callers multiply it by
    ''' pa_QUANTDA or pa_PMQTARIM right after that call, so it always holds the rates of the last
    ''' row looked up.
    ''' </summary>
    Public dOpCosora As Decimal
    Public dOpPrzora As Decimal

    'Ref.Seombare1/2
    Public bSeomNuovo As Boolean
    ''' <summary>
    ''' Resource code passed to both loads; strSeomDesCodCope is the text Nuovo shows when no rows
    ''' are found for this resource.
    ''' </summary>
    Public nSeomCodcope As Integer
    ' FINESTRE MODALI X SELEZIONE DATASET ROWS
    'SEOMBARE2
    Public strApplicafiltrosolorilasciati As String
    ''' <summary>
    ''' Passed only to GetDataNew, not to GetData.
    ''' </summary>
    Public strSeomDatreg As String ' dm_datreg
    ''' <summary>
    ''' Passed to both loads in the same argument position.
    ''' </summary>
    Public nSeomEscomp As Integer   ' dm_escomp
    ''' <summary>
    ''' Job or task filter passed to both loads.
    ''' </summary>
    Public lSeomComme As Integer   ' as di_comme  Ex Articolo usato come gestione commessa/task attualmente puntato
    Public strSeomDesCodCope As String
    ''' <summary>
    ''' strSeomDatregini and strSeomDatregfin bound the registration-date filter in both loads.
    ''' </summary>
    Public strSeomDatregini As String
    Public strSeomDatregfin As String
    ''' <summary>
    ''' lSeomNumdoc and strSeomAlfdoc are passed to both loads with the other document filters.
    ''' </summary>
    Public lSeomNumdoc As Integer
    Public strSeomAlfdoc As String


    Public bSeomDatafineprevista As Boolean 'se true l'impostazione del filtro su intervallo di date per TTTASKS.TK_DATFINPREV 
    Public strSeomDatfinprevini As String 'filtro valore iniziale per campo TK_DATFINPREV
    Public strSeomDatfinprevfin As String ''filtro valore finale per campo TK_DATFINPREV

    Public bSeomDatafineprogrammata As Boolean 'se true l'impostazione del filtro su intervallo di date per TTTASKS.TK_DATFINPROG 
    Public strSeomDatfinprogini As String 'filtro valore iniziale per campo Pmd_Datfinproght
    Public strSeomDatfinprogfin As String 'filtro valore finale per campo Pmd_Datfinproght
    ''' <summary>
    ''' bSeomSolorilasciati and bSeomPrevapprovati go only to GetDataNew, near the end of its
    ''' argument list.
    ''' </summary>
    Public bSeomSolorilasciati As Boolean
    Public bSeomPrevapprovati As Boolean

    'compendio documento e carico risorsa
    Public bHasChangesVall As Boolean
    Public dsSharedVall As DataSet
    ''' <summary>
    ''' Job number that GetOk looks up, checks and opens; it also appears in each of that method's
    ''' messages.
    ''' </summary>
    Public lIndtCommessa As Integer
    Public lIndtTaskid As Integer
    Public strGlobaldir As String
    Public strGlobalSottocartella As String

    'finestra aggiungi stato (META DEFAULT)
    Public lAgcsCommessa As Integer
    ''' <summary>
    ''' With lAgcsCommessa above, selects the VALTASK rows in ApriFilesAzienda; Load and Closeing
    ''' use lAgcsCommessa alone.
    ''' </summary>
    Public lAgcsTaskid As Integer

    'dataset collegato a lista aggiungi meta
    Public bAgcsHasChanges As Boolean
    ''' <summary>
    ''' Set by ApriFilesAzienda and written by AgcsSalva; its VALTASK table carries the Agcs column
    ''' handlers.
    ''' </summary>
    Public dsAgcsShared As DataSet

    'Moduli
    Private Moduli_P As Integer = 131072
    ''' <summary>
    ''' The six Moduli properties are read-only and return the values their backing fields get at
    ''' construction; nothing in this class changes them.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
      Get
        Return Moduli_P
      End Get
    End Property
    Private ModuliExt_P As Integer = 0
    Public ReadOnly Property ModuliExt() As Integer
      Get
        Return ModuliExt_P
      End Get
    End Property
    Private ModuliSup_P As Integer = 0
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
    ''' Loads the rows matching the current filter fields into ds and returns False with a message
    ''' when TTPRIANAX comes back empty. Defaults and the xx_ display columns are filled before
    ''' dsShared is set and the handlers are attached, so those writes do not run the column logic
    ''' or set bHasChanges.
    ''' </summary>
    Public Overridable Function Apri(ByRef ds As DataSet) As Boolean
        Dim bRet As Boolean = False
        ' Table name used for the empty check, the default values and the handler hookup.
        Dim strNome As String = "TTPRIANAX"

        Try
            'svuoto il dataset, se serve
            If Not ds Is Nothing Then ds.Tables.Clear()

            bRet = oCldAvut.GetData(strDittaCorrente, lIITTPrianax, lIIttproesebappo, nSeomEscomp, strPnint, strSeomDatregini, strSeomDatregfin, lSeomComme, nSeomCodcope, lSeomNumdoc, strSeomAlfdoc, strListaRkAperti, _
                                       dFQtarim, dFWorkrim, dFQtadisda, dFValdisda, dFCostorim, lIItttasks, ds)

            ' A False result from the data layer ends the load here without a message of its own.
            If bRet = False Then Return False

            If ds.Tables(strNome).Rows.Count = 0 Then
                'abortisco carico maschera se nessuna registrazione soddisfa la selezione
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128715632791745929, "Non esistono dati con queste caratteristiche.")))
                Return False

            End If

            'imposta dei valori di default presi dal database
            ocldBase.SetTableDefaultValueFromDB(strNome, ds)

            'imposta dei valori di default hard-coded
            SetDefaultValue(ds)

            'riempie le colonne unbound del dataset gia' creato con le colonne dal DB
            RiempiColonneUnbound(ds)

            ' From here on dsShared is the set that Salva, TestPreSalva and all column handlers
            ' work on.
            dsShared = ds

            'aggancia gli eventi per la gestione degli aggiornamenti
            'sul dataset puntato da dsShared
            AddHandler dsShared.Tables(strNome).ColumnChanging, AddressOf BeforeColUpdate
            ' ColumnChanging goes to BeforeColUpdate and ColumnChanged goes to AfterColUpdate;
            ' both then look for a per-column method by name.
            AddHandler dsShared.Tables(strNome).ColumnChanged, AddressOf AfterColUpdate

            ' Cleared last, after all setup writes, so the grid starts out as unmodified.
            bHasChanges = False
            Return True

            'gestione errori
        Catch ee As Exception
            ' GestErrorCallThrow decides whether the error is rethrown as NTSException or only
            ' raised as a remote event; in the second case the function returns False, the Boolean
            ' default. The other methods use the same error path.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Same load sequence as Apri, but through GetDataNew. That call also takes bGestTabcont, the
    ''' registration date, the due and scheduled date ranges with their on/off flags, and the
    ''' released, cancelled and approved options.
    ''' </summary>
    Overridable Function Nuovo(ByRef ds As DataSet) As Boolean
        Dim bRet As Boolean = False
        Dim strNome As String = "TTPRIANAX"

        Try
            'svuoto il dataset, se serve
            If Not ds Is Nothing Then ds.Tables.Clear()

            bRet = oCldAvut.GetDataNew(strDittaCorrente, lIITTPrianax, lIIttproesebappo, nSeomEscomp, strPnint, strSeomDatregini, strSeomDatregfin, lSeomComme, nSeomCodcope, lSeomNumdoc, strSeomAlfdoc, strListaRkAperti, _
                                       dFQtarim, dFWorkrim, dFQtadisda, dFValdisda, dFCostorim, lIItttasks, bGestTabcont, strSeomDatreg, ds, _
                                       bSeomDatafineprevista, strSeomDatfinprevini, strSeomDatfinprevfin, bSeomDatafineprogrammata, strSeomDatfinprogini, strSeomDatfinprogfin, bSeomSolorilasciati, bPMEscludiAnnullati, bSeomPrevapprovati)

            ' A failed data call returns False before the empty check.
            If bRet = False Then Return False

            'Se non mi ritorna nessun dato allora esco
            If ds.Tables("TTPRIANAX").Rows.Count = 0 Then
                'abortisco carico maschera se nessuna registrazione soddisfa la selezione
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129754297325643572, "ATTENZIONE:" & vbCrLf & "Nessuna attività da avanzare per la risorsa '" & strSeomDesCodCope & "'")))
                ' The message names the resource description held in strSeomDesCodCope.
                Return False
            End If

            'imposta dei valori di default presi dal database
            ocldBase.SetTableDefaultValueFromDB(strNome, ds)

            'imposta dei valori di default hard-coded
            SetDefaultValue(ds)

            'riempie le colonne unbound del dataset gia' creato con le colonne dal DB
            RiempiColonneUnbound(ds)

            dsShared = ds

            'aggancia gli eventi per la gestione degli aggiornamenti
            'sul dataset puntato da dsShared
            AddHandler dsShared.Tables(strNome).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(strNome).ColumnChanged, AddressOf AfterColUpdate

            bHasChanges = False
            ' bRet is True at this point, because a False result returned earlier.
            Return bRet


            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Deletions skip TestPreSalva; otherwise any failed check stops the save before anything is
    ''' written. The table named strNomeTabella is written from dsShared, and bHasChanges is cleared
    ''' only when the write succeeds.
    ''' </summary>
    Public Overrides Function Salva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False

        Try
            If Not bDelete Then
                If Not TestPreSalva() Then
                    Return False
                End If
            End If
            ' With strActLog at -1, the program, object and description set in SetDefaultValue are
            ' passed for the activity log; otherwise empty strings are passed.
            If strActLog <> "-1" Then
                bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), "", "", "")
            Else
                bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, strNomeTabella, dsShared.Tables(strNomeTabella), strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End If
            If bRet Then
                bHasChanges = False
            End If

            Return bRet

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Sets the activity-log options and gives new TTPRIANAX rows the current company as their
    ''' codditt default.
    ''' </summary>
    Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
        'valori di default hard-coded (DA NON TOCCARE in quanto le classi specifiche
        'scriveranno nella routine Shadow
        Try
            ' Reads the ScriviActlog option of BSPMAVUT with 0 as its default.
            strActLog = ocldBase.GetSettingBus("BSPMAVUT", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
            ' Only when the option comes back as a single space does the application setting
            ' ScriviActlogD decide, and then it can only turn logging on with -1.
            If strActLog = " " Then
                If oApp.ScriviActlogD Then strActLog = "-1"
            End If


            ' These three log names are also used by AgcsSalva, which does not call this method
            ' itself.
            strActLogProg = "BSPMAVUT"
            strActLogNomOggLog = "TTPRIANAX"
            strActLogDesLog = oApp.Tr(Me, 128715640666378802, "Dati relativi a Anagrafica Articolo/Lotto")

            'tabelle documenti
            ds.Tables("TTPRIANAX").Columns("codditt").DefaultValue = strDittaCorrente

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Checks and rewrites each added or modified TTPRIANAX row in dsShared before Salva writes it;
    ''' the first failing check shows a message and returns False. Yes/no prompts come back through
    ''' evnt.RetValue, and only NO stops the save. Rows that pass all checks get pa_LOTTO = -1, and
    ''' after the loop one key-uniqueness test is made.
    ''' </summary>
    Public Overrides Function TestPreSalva() As Boolean
        Dim strErr As String = ""

        ' Added plus ModifiedCurrent rows only: unchanged and deleted rows are not checked.
        Dim drMod() As DataRow = dsShared.Tables("TTPRIANAX").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim dttAnagca As DataTable = New DataTable
        Dim evnt As NTSEventArgs
        Dim nRow As Integer = 0
        Dim nRowMin As Integer = 0
        Dim nEsecId As Integer = 0

        Dim dPMQTARES As Decimal
        Dim dPMQTARIM As Decimal
        Dim dPMVALRES As Decimal
        Dim dPMVALRIM As Decimal
        Dim dPMVALTOT As Decimal
        Dim dPMQTATOT As Decimal
        Dim dPMVALDIS As Decimal
        Dim strPMTASKID As String = ""
        Dim strPMSALCON As String = ""
        Dim strTKSTATO As String = ""
        Dim strPMGESTCOST As String = ""
        Dim strPREVGRUP As String = ""
        Dim strPMTASKCOMM As String = ""
        Dim strRes As String = ""


        Try

            For nRow = 0 To drMod.Length - 1

                ' Start and end are compared as decimals of their hh,mm display values.
                If NTSCDec(drMod(nRow)("xx_dalle")) > NTSCDec(drMod(nRow)("xx_alle")) Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610659236050906, "L'ora iniziale non può essere superiore a quella finale.")))
                    Return False
                End If
                'Sistemo pa_IMPVAL = pa_IMPVALDA
                '    pa_IMPORTO = pa_IMPORTODA
                '    pa_IMPOLIST = pa_IMPOLISTDA
                '    pa_QUANT = pa_QUANTDA
                Dim dPaImportoDa As Decimal
                Dim dPaImpValDa As Decimal
                Dim dPaImpolistDa As Decimal
                Dim dPaQuantDa As Decimal
                ' The DA columns are copied onto pa_IMPVAL, pa_IMPORTO, pa_IMPOLIST and pa_QUANT
                ' for each row reached, so a pa_QUANT of 0 further down means pa_QUANTDA is 0.
                ' These writes on dsShared rows also raise the column events.
                dPaImportoDa = NTSCDec(drMod(nRow)("pa_IMPORTODA"))
                dPaImpValDa = NTSCDec(drMod(nRow)("pa_IMPVALDA"))
                dPaImpolistDa = NTSCDec(drMod(nRow)("pa_IMPOLISTDA"))
                dPaQuantDa = NTSCDec(drMod(nRow)("pa_QUANTDA"))
                drMod(nRow)("pa_IMPVAL") = dPaImpValDa
                drMod(nRow)("pa_IMPORTO") = dPaImportoDa
                drMod(nRow)("pa_IMPOLIST") = dPaImpolistDa
                drMod(nRow)("pa_QUANT") = dPaQuantDa

                'Controllo 41) Controllo solo su data inferiore..
                If NTSCInt(drMod(nRow)("pa_CONTO")) <> 0 Then
                    Dim strErrorMsg As String = ""
                    ' dttAnagca receives the account record, and its row 0 is read only when the
                    ' lookup succeeds.
                    Dim lIsAnagcaValid As Boolean = oCldAvut.ValCodiceDb(NTSCStr(drMod(nRow)("pa_CONTO")), strDittaCorrente, "ANAGCA", "N", strErrorMsg, dttAnagca, "", "", "")

                    If lIsAnagcaValid Then
                        ' For an account whose ac_accperi is S, pa_DATINI must be strictly before
                        ' pa_DATFIN. Equal dates are refused as well, for example both dates set
                        ' to the same day by BeforeColUpdate_pa_datreg.
                        Dim bContoPeriodico As Boolean = NTSCStr(dttAnagca.Rows(0)("ac_accperi")) = "S" And NTSCDate(drMod(nRow)("pa_DATINI")) >= NTSCDate(drMod(nRow)("pa_DATFIN"))

                        If bContoPeriodico Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611542622464191, "Sul conto " & NTSCStr(drMod(nRow)("pa_CONTO")) & " la data di fine competenza deve essere maggiore di quella di inizio!")))
                            Return False

                        End If
                    End If
                End If
                ' Counterpart rules apply only when pa_LIVRIB is 0. strFlci 1 allows no line, job
                ' or sub-job; 2 needs a job and no line; 3 needs a line and no job or sub-job; 4
                ' needs both line and job. Any other value skips these tests. Example: with
                ' strFlci 2, pa_COMMECA 0 is refused, and so is a job entered with a pa_CODCFAM.
                If NTSCInt(drMod(nRow)("pa_LIVRIB")) = 0 Then
                    Select Case Me.strFlci
                        Case "1"
                            If Trim(NTSCStr(drMod(nRow)("pa_CODCFAM"))) <> "" Or NTSCInt(drMod(nRow)("pa_COMMECA")) <> 0 Or Trim(NTSCStr(drMod(nRow)("pa_SUBCOMMECA"))) <> "" Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610668995604840, "Indicare solo Codice Centro.")))
                                Return False
                            End If
                        Case "2"
                            If NTSCInt(drMod(nRow)("pa_COMMECA")) = 0 Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610669122175616, "Indicare Codice Centro e Commessa.")))
                                Return False
                            End If
                            If Trim(NTSCStr(drMod(nRow)("pa_CODCFAM"))) <> "" Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610669142383079, "Indicare solo Codice Centro e Commessa.")))
                                Return False
                            End If
                        Case "3"
                            If Trim(NTSCStr(drMod(nRow)("pa_CODCFAM"))) = "" Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610670551266197, "Indicare Codice Centro e Linea.")))
                                Return False
                            End If
                            If NTSCInt(drMod(nRow)("pa_COMMECA")) <> 0 Or Trim(NTSCStr(drMod(nRow)("pa_SUBCOMMECA"))) <> "" Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610670798611810, "Indicare solo Codice Centro e Linea.")))
                                Return False
                            End If
                        Case "4"
                            If Trim(NTSCStr(drMod(nRow)("pa_CODCFAM"))) = "" Or NTSCInt(drMod(nRow)("pa_COMMECA")) = 0 Then
                                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610671024340137, "Indicare Codice Centro, Linea e Commessa.")))
                                Return False
                            End If
                    End Select
                    ' With bObbcomme set, EsisteBudget must find a budget for the row's account,
                    ' job and sub-job; the C and fixed zero arguments are passed as they stand.
                    If bObbcomme Then
                        If Not oCldAvut.EsisteBudget(strDittaCorrente, "C", NTSCInt(drMod(nRow)("pa_CONTO")), 0, " ", NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCStr(drMod(nRow)("pa_SUBCOMMECA")), 0, False) Then
                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610672770439911, "Manca budget per questa commessa/sottocommessa.")))
                            Return False
                        End If
                    End If
                End If

                ' A row with neither an hh,mm quantity nor an amount asks for confirmation; any
                ' reply other than NO lets it through.
                If NTSCDec(drMod(nRow)("xx_quant")) = 0 And NTSCDec(drMod(nRow)("pa_IMPORTODA")) = 0 Then
                    strErr = "Non sono stati indicati né la quantità né l'importo." & vbCrLf & "Procedere ugualmente?"
                    evnt = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129610702799788129, strErr))
                    Me.ThrowRemoteEvent(evnt)
                    If evnt.RetValue = "NO" Then
                        Return False
                    End If
                End If

                'Cp 59)Controlli SoddisfazioneSi/No
                If NTSCInt(drMod(nRow)("pa_PMTASKID")) <> 0 Then
                    If NTSCDec(drMod(nRow)("pa_PMVALRIM")) = 0 And NTSCStr(drMod(nRow)("pa_PMSALCON")) = "C" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610696914860020, "Non è coerente un valore rimanente di zero con una evasione task in conto." & vbCrLf & " Correggere.")))
                        Return False
                    End If
                    If NTSCDec(drMod(nRow)("pa_PMVALRIM")) <> 0 And (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "S" Or NTSCStr(drMod(nRow)("pa_PMSALCON")) = "V") Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610699313100750, "Non è coerente un valore rimanente diverso da zero con una evasione task a saldo per valori." & vbCrLf & " Correggere.")))
                        Return False
                    End If

                    If NTSCDec(drMod(nRow)("pa_PMQTARIM")) <> 0 And (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "S" Or (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "Q" And oCldAvut.LegGestCostPadreDao(strDittaCorrente, NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCInt(drMod(nRow)("pa_PMTASKID"))) = "2")) Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610699587862537, "Non è coerente una qta rimanente diversa da  zero con una evasione task a saldo per quantità." & vbCrLf & " Correggere.")))
                        Return False
                    End If
                    'cp 95) La Qta e Valore Rimanenti devono essere entrambi a zero in caso di task SaldoQta.

                    If NTSCDec(drMod(nRow)("pa_PMVALRIM")) = 0 And NTSCDec(drMod(nRow)("pa_PMQTARIM")) <> 0 And NTSCStr(drMod(nRow)("pa_PMSALCON")) <> "V" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611542764874791, "Non è coerente un valore rimanente di zero con una qta rimanente diversa da zero." & vbCrLf & " Correggere.")))
                        Return False
                    End If


                    If (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "Q" Or NTSCStr(drMod(nRow)("pa_PMSALCON")) = "V") And NTSCStr(drMod(nRow)("pa_PREVGRUP")) = "N" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611542819971351, "Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) su flag saldo task su task non Figlio di task preventivazione di gruppo! " & vbCrLf & " Correggere.")))
                        Return False
                    End If

                    ' Q with zero remaining value is refused, and so is V with zero remaining
                    ' quantity on cost mode 3 or 4. V on cost mode 2 and any negative remaining
                    ' value are refused below.
                    If (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "Q" And NTSCDec(drMod(nRow)("pa_PMVALRIM")) = 0) Or (NTSCStr(drMod(nRow)("pa_PMSALCON")) = "V" And NTSCDec(drMod(nRow)("pa_PMQTARIM")) = 0 And (NTSCStr(drMod(nRow)("pa_GESTCOST")) = "3" Or NTSCStr(drMod(nRow)("pa_GESTCOST")) = "4")) Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611542843006071, "Non è coerente un valore SaldoQuantità (Q) o SaldoBudget (B) con i campi importo rimanente o qta rimanente = 0 ! " & vbCrLf & " Correggere.")))
                        Return False
                    End If

                    If NTSCStr(drMod(nRow)("pa_PMSALCON")) = "V" And NTSCStr(drMod(nRow)("pa_GESTCOST")) = "2" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610703885017099, "Non è coerente un valore  SaldoBudget (B) con task gestito a solo costo ! " & vbCrLf & " Correggere.")))
                        Return False
                    End If
                    If NTSCDec(drMod(nRow)("pa_PMVALRIM")) < 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611542968451911, "Non è ammesso un valore rimanente minore di zero ." & vbCrLf & " Correggere.")))
                        Return False
                    End If
                    ' The booked amount plus the remaining value, both rounded to TrovaNdec(0)
                    ' decimals, may not exceed the residual pa_PMVALRES. Example: 80 + 40 = 120
                    ' against a residual of 100 is an overrun of 20, and the user is asked whether
                    ' to authorise it.
                    If bPMControllaBaseCostOM Then
                        If ArrDbl(NTSCDec(drMod(nRow)("pa_IMPORTODA")) + NTSCDec(drMod(nRow)("pa_PMVALRIM")), oCldAvut.TrovaNdec(0)) > ArrDbl(NTSCDec(drMod(nRow)("pa_PMVALRES")), oCldAvut.TrovaNdec(0)) Then
                            strErr = "Superamento costo a budget: impossibile salvare." & vbCrLf & "Si vuole autorizzare uno sforamento a budget?"
                            evnt = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129610714902831285, strErr))
                            Me.ThrowRemoteEvent(evnt)
                            If evnt.RetValue = "NO" Then
                                Return False
                            End If
                            ' DOAUTS___: carries job;task;overrun;cost mode, for instance
                            ' 5001;7;20;3 in the example above. Only a reply of OK runs the settle
                            ' path below; any other reply falls through to the sibling check.
                            evnt = New NTSEventArgs("DOAUTS___:", NTSCInt(drMod(nRow)("pa_COMMECA")).ToString & ";" & _
                                                                 NTSCInt(drMod(nRow)("pa_PMTASKID")).ToString & ";" & _
                                                                 NTSCDec(drMod(nRow)("pa_IMPORTODA")) + NTSCDec(drMod(nRow)("pa_PMVALRIM")) - NTSCDec(drMod(nRow)("pa_PMVALRES")) & ";" & _
                                                                 NTSCStr(drMod(nRow)("pa_GESTCOST")))
                            Me.ThrowRemoteEvent(evnt)
                            If evnt.RetValue = "OK" Then
                                ' The settle path first loads the execution records into the
                                ' lIIttproesebappo work table, then looks up the execution id of a
                                ' row that is already saved; a new row uses 0.
                                If Not oCldAvut.Caricattproesebappo(strDittaCorrente, lIIttproesebappo, NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCInt(drMod(nRow)("pa_PMTASKID")), Nothing) Then
                                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610739927401165, "Problemi a caricare i record di proeseb su ttproesebappo  ! ")))
                                    Return False
                                End If
                                If drMod(nRow).RowState <> DataRowState.Added Then
                                    nEsecId = oCldAvut.TrovaEsecIdDaPriana(strDittaCorrente, "TTPROESEC", lIIttproesebappo, NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCInt(drMod(nRow)("pa_PROGR")))
                                Else
                                    nEsecId = 0
                                End If
                                ' Reads the task's current residuals, totals, cost mode, group
                                ' flag and release result into the local variables, with
                                ' 31/12/2099 as the date argument.
                                If Not oCldAvut.LegTasksCompleteDao(strDittaCorrente, "TTPROESEC", lIIttproesebappo, lIItttasks, NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCInt(drMod(nRow)("pa_PMTASKID")), nEsecId, IntSetDate("31/12/2099"), bPMControllaBaseCostOM, strPMTASKID, strPMSALCON, strTKSTATO, strPMGESTCOST, dPMVALRIM, dPMQTARIM, dPMVALRES, dPMVALTOT, dPMQTARES, dPMQTATOT, dPMVALDIS, strPREVGRUP, False, strRes) Then
                                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610743194226765, "Sul Task è stato rilevato un problema in LegTaskCompleteDao ! ")))
                                    Return False
                                End If
                                ' Zero residual value together with zero remaining quantity means
                                ' nothing is left to book on this task.
                                If dPMVALRES = 0 And dPMQTARIM = 0 Then
                                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610743832629325, "Task già completato (costo residuo = 0), non evadibile.")))
                                    Return False
                                End If
                                ' With bPMSoloTaskRilasciatiOM set, any strRes other than S counts
                                ' as not released.
                                If bPMSoloTaskRilasciatiOM Then
                                    If strRes <> "S" Then
                                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610743859281385, "Task non ancora rilasciato , non evadibile")))
                                        Return False
                                    End If
                                End If
                                'forzo il task a preventivazione di gruppo o il gest cost a seconda delle mie esigenze nel momento in cui eseguo un salda task da proeseb..
                                drMod(nRow)("pa_PREVGRUP") = strPREVGRUP
                                drMod(nRow)("pa_GESTCOST") = strPMGESTCOST

                                ' With no quantity typed, the row settles the whole task. The
                                ' quantity becomes the task's remaining quantity, the hour range
                                ' is cleared, the amount becomes the residual value, the remaining
                                ' fields become 0 and pa_PMSALCON becomes S. Example: a residual
                                ' of 300 and 10 remaining hours give pa_IMPORTODA 300 and
                                ' pa_QUANTDA 10.
                                If NTSCDec(drMod(nRow)("pa_QUANT")) = 0 Then
                                    drMod(nRow)("pa_QUANTDA") = dPMQTARIM
                                    drMod(nRow)("pa_DESQUANT") = ConvOra100Ora60(NTSCDec(drMod(nRow)("pa_QUANTDA")))
                                    drMod(nRow)("pa_DESDAORE") = 0
                                    drMod(nRow)("pa_DESAORE") = 0
                                    drMod(nRow)("pa_DAORE") = 0
                                    drMod(nRow)("pa_AORE") = 0


                                    drMod(nRow)("pa_IMPORTODA") = dPMVALRES
                                    SistemaCampiDaCampiDA(drMod(nRow))
                                    drMod(nRow)("pa_PMVALRES") = dPMVALRES
                                    drMod(nRow)("pa_PMQTARES") = dPMQTARIM
                                    drMod(nRow)("pa_PMVALRIM") = 0
                                    drMod(nRow)("pa_PMQTARIM") = 0
                                    drMod(nRow)("xx_tempotask") = 0
                                    drMod(nRow)("pa_PMSALCON") = "S"
                                    drMod(nRow)("pa_PMQTADISDA") = dPMQTARIM
                                    drMod(nRow)("pa_PMVALDISDA") = dPMVALRES
                                Else
                                    ' With a quantity but no amount, cost modes 3 and 4 price it
                                    ' at the task's average value per unit, pa_QUANTDA × dPMVALTOT
                                    ' / dPMQTATOT, skipped when dPMQTATOT is 0: 4 × 500 / 20 =
                                    ' 100. Cost mode 2 takes the whole residual value instead.
                                    If NTSCInt(drMod(nRow)("pa_IMPORTODA")) = 0 And (strPMGESTCOST = "3" Or strPMGESTCOST = "4") Then
                                        If dPMQTATOT <> 0 Then
                                            drMod(nRow)("pa_IMPORTODA") = NTSCDec(drMod(nRow)("pa_QUANTDA")) * (dPMVALTOT / dPMQTATOT)
                                        End If
                                    End If
                                    If NTSCInt(drMod(nRow)("pa_IMPORTODA")) = 0 And dPMVALRES <> 0 And strPMGESTCOST = "2" Then
                                        drMod(nRow)("pa_IMPORTODA") = dPMVALRES
                                    End If

                                    drMod(nRow)("pa_PMVALRES") = dPMVALRES
                                    drMod(nRow)("pa_PMQTARES") = dPMQTARIM
                                    ' The residuals are refreshed first, because
                                    ' SistemaPMSalconDaQta compares the booked quantity and amount
                                    ' against them.
                                    SistemaPMSalconDaQta(drMod(nRow))
                                End If
                                SistemaCampiPMdaCampiPMDA(drMod(nRow))
                                ' Returning True here ends the whole check, so rows after this one
                                ' and the duplicate-key test after the loop are not examined.
                                Return True
                            End If
                            'FINE CAUTELA SU SALDA DA PROESEB IN CASO DI SALCON S = SALDO SU BASECOST RISORSA
                        End If
                    End If
                    ' A pa_PREVGRUP F row settled with S needs ControllaSalconFratelliDao to
                    ' confirm the other tasks under the same cost budget; the task names it
                    ' returns in strPMTASKCOMM are added to the message.
                    If NTSCStr(drMod(nRow)("pa_PREVGRUP")) = "F" And NTSCStr(drMod(nRow)("pa_PMSALCON")) = "S" Then
                        If Not oCldAvut.ControllaSalconFratelliDao(strDittaCorrente, "TTPROESEC", lIIttproesebappo, "TTTASKS", lIItttasks, NTSCInt(drMod(nRow)("pa_COMMECA")), NTSCInt(drMod(nRow)("pa_PMTASKID")), False, strPMTASKCOMM, Nothing) Then
                            strErr = ""
                            If strPMTASKCOMM <> "" Then
                                strErr = " Ci sono altri task facenti capo allo stesso budget di costo che non sono chiusi ! " & strPMTASKCOMM
                            End If

                            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610720489477125, strErr)))
                            Return False

                        End If
                    End If
                End If
                ' Set on each row that reaches the end of its checks; the value is not read
                ' anywhere else in this class.
                drMod(nRow)("pa_LOTTO") = -1
            Next nRow
            ' No added or modified rows means there is nothing more to test.
            If drMod.Length = 0 Then Return True
            ' Duplicate test on codditt, instid and pa_progr of the first checked row only. It
            ' runs over all current rows of the table, so more than one match blocks the save.
            drMod = dsShared.Tables("TTPRIANAX").Select("codditt = " & CStrSQL(drMod(0)("codditt").ToString) & " AND instid = " & drMod(0)("instid").ToString & " AND pa_progr = " & drMod(0)("pa_progr").ToString)
            If drMod.Length > 1 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610655476759798, "Esiste gia una riga con le stesse caratteristiche")))
                Return False
            End If
            Return True

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, strErr, oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, strErr, oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the four DA columns onto IMPORTO, QUANT, IMPOLIST and IMPVAL. Each write on a
    ''' dsShared row raises the table's column events, so BeforeColUpdate and AfterColUpdate run for
    ''' each column whose value changes. Errors are logged through GestError and the function then
    ''' returns False.
    ''' </summary>
    Overridable Function SistemaCampiDaCampiDA(ByVal dtrTmp As DataRow) As Boolean
        'Contenuto Campi (*) con quanto contenuto nei Campi (DA)
        Dim dPaImportoDa As Decimal
        Dim dPaQuantDa As Decimal
        Dim dPaImpolistDa As Decimal
        Dim dPaImpValDa As Decimal

        Try
            dPaImportoDa = NTSCDec(dtrTmp("pa_IMPORTODA"))
            dtrTmp("pa_IMPORTO") = dPaImportoDa
            dPaQuantDa = NTSCDec(dtrTmp("pa_QUANTDA"))
            dtrTmp("pa_QUANT") = dPaQuantDa
            dPaImpolistDa = NTSCDec(dtrTmp("pa_IMPOLISTDA"))
            dtrTmp("pa_IMPOLIST") = dPaImpolistDa
            dPaImpValDa = NTSCDec(dtrTmp("pa_IMPVALDA"))
            dtrTmp("pa_IMPVAL") = dPaImpValDa
            Return True
        Catch ee As Exception
            GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Copies the delivered DA value and quantity onto pa_PMVALDIS and pa_PMQTADIS, but only for
    ''' rows linked to a task; other rows are left alone and True is still returned.
    ''' </summary>
    Overridable Function SistemaCampiPMdaCampiPMDA(ByVal dtrTmp As DataRow) As Boolean
        'Contenuto Campi (*) con quanto contenuto nei Campi (DA)
        Dim dPmvaldisda As Decimal
        Dim dPmqtadisda As Decimal

        Try
            If NTSCInt(dtrTmp("pa_PMTASKID")) <> 0 Then
                dPmvaldisda = NTSCDec(dtrTmp("pa_PMVALDISDA"))
                dtrTmp("pa_PMVALDIS") = dPmvaldisda
                dPmqtadisda = NTSCDec(dtrTmp("pa_PMQTADISDA"))
                dtrTmp("pa_PMQTADIS") = dPmqtadisda
            End If
            Return True
        Catch ee As Exception
            GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Standard recalculation after a quantity or amount change: the settlement code first, then
    ''' the remaining and delivered DA fields, then their copy onto the main delivered fields. The
    ''' order matters because the second step reads the pa_PMSALCON chosen by the first.
    ''' </summary>
    Overridable Function SistemaPMSalconDaQta(ByVal dtrTmp As DataRow) As Boolean
        Try
            SistemaPMSalcon(dtrTmp, False, False)
            SistemaCampiRIMDISDaCampiIMPQTA(dtrTmp, False, False, False)
            SistemaCampiPMdaCampiPMDA(dtrTmp)
            Return True
        Catch ee As Exception
            GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Chooses pa_PMSALCON when the task has a nonzero residual quantity or value. The two flags
    ''' tell which remaining field the user edited; with both False the booked quantity and amount
    ''' are compared with the residuals. bInSistemaCampiPM stays set while this runs, so the After
    ''' handlers of the PM columns ignore these writes, and Finally clears it even on error.
    ''' </summary>
    Overridable Function SistemaPMSalcon(ByVal dtrTmp As DataRow, ByVal bChiamatoDaPmqtarim As Boolean, ByVal bChiamatoDaPmvalrim As Boolean) As Boolean

        Try
            bInSistemaCampiPM = True
            If NTSCDec(dtrTmp("pa_PMQTARES")) <> 0 Or NTSCDec(dtrTmp("pa_PMVALRES")) <> 0 Then
                ' Remaining quantity edited: a positive value keeps the task open with C, while
                ' zero or less leaves the code as it is. Callers in this class ignore the False
                ' returned by this branch and the next.
                If bChiamatoDaPmqtarim Then
                    If NTSCDec(dtrTmp("pa_PMQTARIM")) > 0 Then
                        dtrTmp("pa_PMSALCON") = "C"
                    End If
                    Return False
                ElseIf bChiamatoDaPmvalrim Then
                    If NTSCDec(dtrTmp("pa_PMVALRIM")) > 0 Then
                        If NTSCDec(dtrTmp("pa_PMQTARIM")) = 0 And NTSCStr(dtrTmp("pa_PREVGRUP")) = "F" Then
                            dtrTmp("pa_PMSALCON") = "Q"
                        Else
                            dtrTmp("pa_PMSALCON") = "C"
                        End If
                    Else
                        dtrTmp("pa_PMSALCON") = "S"
                    End If
                    Return False
                Else

                    ' The tests below run in sequence and a later match overrides an earlier one.
                    ' Example on cost mode 3 with pa_PREVGRUP F, residual 10 h / 300: booked 10 h
                    ' / 250 gives Q, 10 h / 300 gives S and 6 h / 200 gives C. A case that no test
                    ' covers, such as less quantity but more value, keeps the previous code.
                    If NTSCDec(dtrTmp("pa_QUANTDA")) >= NTSCDec(dtrTmp("pa_PMQTARES")) And NTSCDec(dtrTmp("pa_IMPORTODA")) >= NTSCDec(dtrTmp("pa_PMVALRES")) Then
                        dtrTmp("pa_PMSALCON") = "S"
                    End If
                    If NTSCDec(dtrTmp("pa_QUANTDA")) < NTSCDec(dtrTmp("pa_PMQTARES")) And NTSCDec(dtrTmp("pa_IMPORTODA")) < NTSCDec(dtrTmp("pa_PMVALRES")) Then
                        dtrTmp("pa_PMSALCON") = "C"
                    End If
                    If NTSCDec(dtrTmp("pa_QUANTDA")) < NTSCDec(dtrTmp("pa_PMQTARES")) And NTSCDec(dtrTmp("pa_IMPORTODA")) = NTSCDec(dtrTmp("pa_PMVALRES")) Then
                        dtrTmp("pa_PMSALCON") = "C"
                    End If
                    If NTSCStr(dtrTmp("pa_GESTCOST")) = "3" Or NTSCStr(dtrTmp("pa_GESTCOST")) = "4" Then
                        If (NTSCDec(dtrTmp("pa_QUANTDA")) >= NTSCDec(dtrTmp("pa_PMQTARES")) And NTSCDec(dtrTmp("pa_IMPORTODA")) < NTSCDec(dtrTmp("pa_PMVALRES"))) Then
                            If NTSCStr(dtrTmp("pa_PREVGRUP")) = "F" Then
                                dtrTmp("pa_PMSALCON") = "Q"
                            Else
                                dtrTmp("pa_PMSALCON") = "S"
                            End If
                        End If
                    End If
                    ' Cost mode 2 looks only at the amount. Below the residual it gives C for
                    ' pa_PREVGRUP N and Q otherwise, overriding the tests above.
                    If NTSCStr(dtrTmp("pa_GESTCOST")) = "2" Then
                        If (NTSCDec(dtrTmp("pa_IMPORTODA")) < NTSCDec(dtrTmp("pa_PMVALRES"))) Then
                            If NTSCStr(dtrTmp("pa_PREVGRUP")) = "N" Then
                                dtrTmp("pa_PMSALCON") = "C"
                            Else
                                dtrTmp("pa_PMSALCON") = "Q"
                            End If
                        End If
                    End If
                End If
            End If
            Return True
        Catch ee As Exception
            GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInSistemaCampiPM = False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the remaining and delivered DA fields of a task row. Remaining is residual minus
    ''' booked, unless the caller says that remaining field was typed by the user. Delivered is
    ''' residual minus remaining, or the full residual when the row is settled. It guards its writes
    ''' with bInSistemaCampiPM like SistemaPMSalcon and sets bDatiPMVariati for task rows.
    ''' </summary>
    Overridable Function SistemaCampiRIMDISDaCampiIMPQTA(ByVal dtrTmp As DataRow, ByVal bChiamatoDaPmqtarim As Boolean, ByVal bChiamatoDaPmvalrim As Boolean, ByVal bChiamatoDaPmSalcon As Boolean) As Boolean

        'Contenuto Campi (*) con quanto contenuto nei Campi (=)
        Dim strPmSalcon As String = ""
        Dim dPMQTARIM As Decimal = 0

        Try
            bInSistemaCampiPM = True
            If NTSCInt(dtrTmp("pa_PMTASKID")) <> 0 Then
                strPmSalcon = NTSCStr(dtrTmp("pa_PMSALCON"))
                dPMQTARIM = NTSCDec(dtrTmp("pa_PMQTARIM"))
                If Not bChiamatoDaPmqtarim _
                    And Not bChiamatoDaPmvalrim _
                    And Not bChiamatoDaPmSalcon Then

                    ' Example: a residual of 10 h and 6 h booked leave 4 h remaining, which is
                    ' also shown in xx_tempotask. S, or Q when LegGestCostPadreDao returns 2,
                    ' forces the remaining quantity to 0.
                    dtrTmp("pa_PMQTARIM") = NTSCDec(dtrTmp("pa_PMQTARES")) - NTSCDec(dtrTmp("pa_QUANTDA"))
                    dtrTmp("xx_tempotask") = ConvOra100Ora60(NTSCDec(dtrTmp("pa_PMQTARIM")))
                    'Filtro 55bis) Visualizzazione Qta rimanente 
                    If (NTSCStr(dtrTmp("pa_PMSALCON")) = "Q" And oCldAvut.LegGestCostPadreDao(strDittaCorrente, NTSCInt(dtrTmp("pa_COMMECA")), NTSCInt(dtrTmp("pa_PMTASKID"))) = "2") Or NTSCStr(dtrTmp("pa_PMSALCON")) = "S" Then
                        dtrTmp("pa_PMQTARIM") = 0
                        dtrTmp("xx_tempotask") = 0
                    End If
                End If

                ' Delivered quantity is the whole residual for S, and for Q when the parent's cost
                ' mode is 2; otherwise it is residual minus remaining, such as 10 − 4 = 6.
                If (NTSCStr(dtrTmp("pa_PMSALCON")) = "S") Then
                    dtrTmp("pa_PMQTADISDA") = NTSCDec(dtrTmp("pa_PMQTARES"))
                ElseIf NTSCStr(dtrTmp("pa_PMSALCON")) = "Q" Then
                    If oCldAvut.LegGestCostPadreDao(strDittaCorrente, NTSCInt(dtrTmp("pa_COMMECA")), NTSCInt(dtrTmp("pa_PMTASKID"))) = "2" Then
                        dtrTmp("pa_PMQTADISDA") = NTSCDec(dtrTmp("pa_PMQTARES"))
                    Else
                        dtrTmp("pa_PMQTADISDA") = NTSCDec(dtrTmp("pa_PMQTARES")) - NTSCDec(dtrTmp("pa_PMQTARIM"))
                    End If
                Else
                    dtrTmp("pa_PMQTADISDA") = NTSCDec(dtrTmp("pa_PMQTARES")) - NTSCDec(dtrTmp("pa_PMQTARIM"))
                End If


                ' Skipped when the remaining value or the settlement code was typed by the user,
                ' so the typed value is kept.
                If Not bChiamatoDaPmvalrim And Not bChiamatoDaPmSalcon Then

                    ' Example: a residual of 300 and 180 booked leave 120; V or S forces the
                    ' remaining value to 0.
                    dtrTmp("pa_PMVALRIM") = NTSCDec(dtrTmp("pa_PMVALRES")) - NTSCDec(dtrTmp("pa_IMPORTODA"))
                    'Filtro 109) Aggiornamento automatico del campo di checkpoint "SaldoVal_Sino". Modalità di DIPENDENZE
                    If NTSCStr(dtrTmp("pa_PMSALCON")) = "V" Or NTSCStr(dtrTmp("pa_PMSALCON")) = "S" Then
                        dtrTmp("pa_PMVALRIM") = 0
                    End If
                End If

                ' Delivered value is the full residual for S or V, otherwise residual minus
                ' remaining, such as 300 − 120 = 180.
                If (NTSCStr(dtrTmp("pa_PMSALCON")) = "S" Or NTSCStr(dtrTmp("pa_PMSALCON")) = "V") Then
                    dtrTmp("pa_PMVALDISDA") = NTSCDec(dtrTmp("pa_PMVALRES"))
                Else
                    dtrTmp("pa_PMVALDISDA") = NTSCDec(dtrTmp("pa_PMVALRES")) - NTSCDec(dtrTmp("pa_PMVALRIM"))
                End If

                ' Set only for task rows and never cleared in this class.
                bDatiPMVariati = True
            End If
            Return True
        Catch ee As Exception
            GestError(ee, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInSistemaCampiPM = False
        End Try
    End Function

    ''' <summary>
    ''' Runs after a TTPRIANAX cell has changed. When BeforeColUpdate found the value unchanged it
    ''' left a COLUMN; marker in strPrevCelValue; this handler removes that one marker and stops, so
    ''' unchanged edits do not mark the grid dirty. Otherwise it sets bHasChanges, raises GRIAGG and
    ''' calls the matching AfterColUpdate_ method.
    ''' </summary>
    Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As System.Reflection.MethodInfo
        Dim strMethodToCall As String

        Try
            'se la cella contiene già un valore valido esco
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'METTERE UN IF SPECIFICO PER CIASCUN PROGRAMMA GRIGLIA DA TRIGGERARE X CREARE IL GESTORE CORRISPONDENTE
            'NEL CASO DI CAMBIAMENTO DI STRUTTURA SULLA TABELLA TTPRIANAX
            'imposto che qualcosa è cambiato
            bHasChanges = True
            ' The GRIAGG event carries the table name and the column name joined by §.
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName))


            'valori
            e.Row.EndEdit()
            e.Row.EndEdit()


            'Nome della routine da chiamare
            strMethodToCall = "AfterColUpdate" + "_" + e.Column.ColumnName.ToLower()

            'Risoluzione "puntatore" a funzione che gestisce questo evento
            '(se non esiste una routine con questo nome esce senza errori)
            mi = Me.GetType.GetMethod(strMethodToCall)

            ' GetMethod matches the exact, case-sensitive name among public methods, so a handler
            ' must be named after the column in lower case, such as AfterColUpdate_xx_quant. VB
            ' methods without an access modifier, like those below, are public. The handler gets
            ' the same sender and event arguments.
            If Not mi Is Nothing Then
                'Chiamata della routine specifica per la colonna
                mi.Invoke(Me, New Object() {sender, e})
            End If

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Runs before a cell changes. A value equal to the current one, as judged by ValoriUguali on
    ''' the string forms, records a marker for AfterColUpdate and skips all checks. Otherwise
    ''' CheckCellaShort must accept it, and then the matching BeforeColUpdate_ method may change
    ''' e.ProposedValue or other cells of the row.
    ''' </summary>
    Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strMethodToCall As String
        Dim mi As System.Reflection.MethodInfo

        Try

            'se la cella non è stata modificata esce subito
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper + ";"
                Exit Sub
            End If

            'Trattamento campi generico
            If Not CheckCellaShort(e, strErr) Then
                ' When GestErrorCallThrow leads to a rethrow, the exception leaves ColumnChanging
                ' and the cell keeps its old value.
                Throw New NTSException(strErr)
            End If

            'NOME della routine da chiamare
            strMethodToCall = "BeforeColUpdate" + "_" + e.Column.ColumnName.ToLower()

            'risoluzione "puntatore" a funzione che gestisce questo evento
            '(se non esiste una routine con questo nome esce senza errori)
            mi = Me.GetType.GetMethod(strMethodToCall)

            If Not mi Is Nothing Then
                'Chiamata della routine specifica per la colonna
                mi.Invoke(Me, New Object() {sender, e})
            End If

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Copies the new registration date into both competence dates pa_DATINI and pa_DATFIN. For
    ''' accounts with ac_accperi S, TestPreSalva then refuses the row until one of the two dates is
    ''' changed.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_datreg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'cosi come in proeseb
        Try
            e.Row("pa_DATINI") = e.ProposedValue.ToString()
            e.Row("pa_DATFIN") = e.ProposedValue.ToString()
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' A zero code is stored as 0 and clears pa_deslavo. Any other code must exist in TABLAVO. If
    ''' it does not, the proposed value is set back to the current one, so the cell does not change,
    ''' and a message is shown. If it does, the description found by ValCodiceDb goes to pa_deslavo.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_codlavo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescrz As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("pa_deslavo") = ""
                Return
            End If

            If Not oCldAvut.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABLAVO", "N", strDescrz, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543067438951, "Lavorazione inesistente")))
                Return
            Else
                e.Row("pa_deslavo") = strDescrz
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' An empty unit of measure is stored as a single space.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_unmis(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'cosi come in proeseb
        Try
            If e.ProposedValue.ToString() = "" Then e.ProposedValue = " "
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub


    ''' <summary>
    ''' Start time typed as hh,mm. A dot is turned into a comma, and a first minute digit above 5 is
    ''' refused with a message, without recalculating the row: 8,45 passes and 8,70 does not.
    ''' pa_DAORE gets the converted time. When an end time exists, the hours, the hh,mm quantity,
    ''' the rates and both amounts are recomputed.
    ''' </summary>
    Overridable Sub BeforeColUpdate_xx_dalle(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim nPos As Integer
        Dim dQuantDa As Decimal
        Dim strApp As String
        Try
            nPos = InStr(e.ProposedValue.ToString(), ".", CompareMethod.Binary)
            If nPos <> 0 Then
                strApp = e.ProposedValue.ToString()
                e.ProposedValue = Mid(strApp, 1, nPos - 1) & "," & Mid(strApp, nPos + 1)
            End If

            nPos = InStr(e.ProposedValue.ToString(), ",", CompareMethod.Binary)
            If nPos <> 0 Then
                If NTSCInt(Mid(e.ProposedValue.ToString(), nPos + 1, 1)) > 5 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610917857000317, "I minuti non possono essere superiori a 59.")))
                    Return
                End If
            End If
            e.Row("pa_DAORE") = ConvOra60Ora100(NTSCDec(e.ProposedValue), 0)
            If NTSCDec(e.Row("pa_AORE")) <> 0 Then
                dQuantDa = NTSCDec(e.Row("pa_AORE")) - NTSCDec(e.Row("pa_DAORE"))
                e.Row("pa_QUANTDA") = dQuantDa
                e.Row("xx_quant") = ConvOra100Ora60(dQuantDa)
                ' The settlement is recomputed here with the new quantity and again after the
                ' amounts below, so the final pa_PMSALCON reflects both.
                SistemaPMSalconDaQta(e.Row)
                'parto da conto e livello ribasso..
                TrovaCosPrzOra(e.Row)
                ' The amount is the cost rate × hours rounded to TrovaNdec(0) decimals, so a rate
                ' of 25 and 3.5 h give 87.5; the list amount uses the price rate the same way.
                e.Row("pa_IMPORTODA") = ArrDbl(dOpCosora * dQuantDa, oCldAvut.TrovaNdec(0))
                e.Row("pa_IMPOLISTDA") = ArrDbl(dOpPrzora * dQuantDa, oCldAvut.TrovaNdec(0))
                SistemaCampiDaCampiDA(e.Row)
                SistemaPMSalconDaQta(e.Row)
            End If
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' End time, with the same separator and minute handling as xx_dalle. It is also refused when
    ''' it comes before the current start time. Unlike xx_dalle, it always recomputes quantity,
    ''' amounts and settlement, even when pa_DAORE is 0.
    ''' </summary>
    Overridable Sub BeforeColUpdate_xx_alle(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim nPos As Integer
        Dim strApp As String
        Dim dQuantDa As Decimal
        Try
            nPos = InStr(e.ProposedValue.ToString(), ".", CompareMethod.Binary)
            If nPos <> 0 Then
                strApp = e.ProposedValue.ToString()
                e.ProposedValue = Mid(strApp, 1, nPos - 1) & "," & Mid(strApp, nPos + 1)
            End If

            nPos = InStr(e.ProposedValue.ToString(), ",", CompareMethod.Binary)
            If nPos <> 0 Then
                If NTSCInt(Mid(e.ProposedValue.ToString(), nPos + 1, 1)) > 5 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543316307311, "I minuti non possono essere superiori a 59.")))
                    Return
                End If
            End If

            ' The start is compared as an hh,mm decimal, so a start of 9,15 with an end of 8,30 is
            ' refused.
            If NTSCDec(e.Row("xx_dalle")) > NTSCDec(e.ProposedValue) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129610942416258333, "L'ora finale non può essere inferiore a quella iniziale.")))
                Return
            End If
            e.Row("pa_AORE") = ConvOra60Ora100(NTSCDec(e.ProposedValue.ToString()), 0)
            dQuantDa = NTSCDec(e.Row("pa_AORE")) - NTSCDec(e.Row("pa_DAORE"))
            e.Row("pa_QUANTDA") = dQuantDa
            e.Row("xx_quant") = ConvOra100Ora60(dQuantDa)
            SistemaPMSalconDaQta(e.Row)
            'parto da conto e livello ribasso..
            TrovaCosPrzOra(e.Row)
            e.Row("pa_IMPORTODA") = ArrDbl(dOpCosora * dQuantDa, oCldAvut.TrovaNdec(0))
            e.Row("pa_IMPOLISTDA") = ArrDbl(dOpPrzora * dQuantDa, oCldAvut.TrovaNdec(0))
            SistemaCampiDaCampiDA(e.Row)
            SistemaPMSalconDaQta(e.Row)

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Quantity typed directly as hh,mm, handled after the cell has changed. A nonzero quantity
    ''' that differs from pa_AORE − pa_DAORE clears the time range before the row is repriced. Zero
    ''' clears the range, both quantities and the amounts, and leaves the PM fields as they are.
    ''' </summary>
    Overridable Sub AfterColUpdate_xx_quant(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Integrata x ditte a commessa integrata..
        Dim strapp As String = ""
        Dim nPos As Integer
        Dim dQuantDa As Decimal
        Try
            nPos = InStr(e.ProposedValue.ToString(), ".", CompareMethod.Binary)
            If nPos <> 0 Then
                strapp = e.ProposedValue.ToString()
                e.ProposedValue = Mid(strapp, 1, nPos - 1) & "," & Mid(strapp, nPos + 1)
            End If


            If NTSCDec(e.ProposedValue) <> 0 Then
                If (NTSCDec(e.Row("pa_AORE")) - NTSCDec(e.Row("pa_DAORE"))) <> NTSCDec(e.ProposedValue) Then
                    ' Writing xx_dalle and xx_alle runs their BeforeColUpdate handlers, which
                    ' recompute pa_QUANTDA from the range. pa_QUANTDA is therefore written after
                    ' this block, so the typed quantity wins.
                    e.Row("xx_dalle") = "0"
                    e.Row("xx_alle") = "0"
                    e.Row("pa_DAORE") = "0"
                    e.Row("pa_AORE") = "0"
                End If
                e.Row("pa_QUANTDA") = ConvOra60Ora100(NTSCDec(e.ProposedValue), 0)
                SistemaPMSalconDaQta(e.Row)
                ' The rates are looked up after the quantity is stored, and the amounts below use
                ' the stored pa_QUANTDA.
                TrovaCosPrzOra(e.Row)
                dQuantDa = NTSCDec(e.Row("pa_QUANTDA"))
                e.Row("pa_IMPORTODA") = ArrDbl(dOpCosora * dQuantDa, oCldAvut.TrovaNdec(0))
                e.Row("pa_IMPOLISTDA") = ArrDbl(dOpPrzora * dQuantDa, oCldAvut.TrovaNdec(0))
                SistemaCampiDaCampiDA(e.Row)
                SistemaPMSalconDaQta(e.Row)
            Else
                e.Row("xx_dalle") = "0"
                e.Row("xx_alle") = "0"
                e.Row("pa_DAORE") = "0"
                e.Row("pa_AORE") = "0"
                e.Row("pa_QUANTDA") = "0"
                e.Row("pa_QUANT") = "0"
                e.Row("pa_IMPORTODA") = "0"
                e.Row("pa_IMPORTO") = "0"
                e.Row("pa_IMPOLISTDA") = "0"
            End If
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' For a row with an account and a nonzero new amount, copies the DA columns onto the main ones
    ''' and recomputes the task settlement. A zero amount or a row without pa_CONTO triggers nothing
    ''' else.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_importoda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If NTSCInt(e.Row("pa_CONTO")) <> 0 And NTSCDec(e.ProposedValue.ToString()) <> 0 Then
                SistemaCampiDaCampiDA(e.Row)
                SistemaPMSalconDaQta(e.Row)
            End If
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub
    ''' <summary>
    ''' Copies the DA columns onto the main columns on every change of the list amount.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_impolistda(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'cosi come in proeseb

        Try
            SistemaCampiDaCampiDA(e.Row)
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as pa_codlavo: zero clears pa_descontrop, and any other code is checked in
    ''' ANAGRA and reverted with a message when it is not found.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_controp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescrz As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("pa_descontrop") = ""
                Return
            End If

            If Not oCldAvut.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", strDescrz, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543106193311, "Contropartita inesistente")))
                Return
            Else
                e.Row("pa_descontrop") = strDescrz
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern for the worker code: it is checked in TABCOPE and fills pa_descope.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_codcope(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescrz As String = ""

        Try
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("pa_descope") = ""
                Return
            End If

            If Not oCldAvut.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "TABCOPE", "N", strDescrz, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543106193312, "Operaio inesistente.")))
                Return
            Else
                e.Row("pa_descope") = strDescrz
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Article codes are strings, so an empty string, not zero, clears pa_desart. Any other code is
    ''' checked in ARTICO, with S instead of N as the fourth argument.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescrz As String = ""

        Try

            If NTSCStr(e.ProposedValue) = "" Then
                e.ProposedValue = ""
                e.Row("pa_desart") = ""
                Return
            End If

            If Not oCldAvut.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ARTICO", "S", strDescrz, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543142924351, "Articolo inesistente")))
                Return
            Else
                e.Row("pa_desart") = strDescrz
             End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only the listed letters, in either case, and stores them in upper case. Any other
    ''' value shows the list and returns without repricing. For an accepted code, the amounts are
    ''' repriced from pa_QUANTDA and the settlement is recomputed.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_tipore(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strCamp As String = ""
        Dim dQuantDa As Decimal

        Try
            strCamp = UCase(e.ProposedValue.ToString())

            Select Case strCamp
                ' H, I, M and P pass this check but have no case in TrovaCosPrzOra, so their
                ' rates, and therefore their amounts, come out as 0.
                Case "F", "G", "H", "I", "M", "N", "O", "P", "Q", "S", "T", "U", "V", "X", "Y"
                Case Else
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611498621739656, "Indicare:" & vbCrLf & vbCrLf & "N = Ordinario" & vbCrLf & "F = Festivo" & vbCrLf & "S = Straordinario" & vbCrLf & "O = Notturno" & vbCrLf & "G = Notturno festivo" & vbCrLf & "P = Permessi" & vbCrLf & "I = Infortuni" & vbCrLf & "M = Malattia" & vbCrLf & "H = Ferie" & vbCrLf & "X = Extra-straordinario" & vbCrLf & "Y = Straordinario festivo" & vbCrLf & "T = Straordinario 25%" & vbCrLf & "Q = Notturno 30%" & vbCrLf & "U = Straordinario notturno 50%" & vbCrLf & "V = Straordinario notturno e festivo 75% Errore di inputazione")))
                    Return
            End Select
            e.ProposedValue = strCamp
            TrovaCosPrzOra(e.Row)

            dQuantDa = NTSCDec(e.Row("pa_QUANTDA"))
            e.Row("pa_IMPORTODA") = ArrDbl(dOpCosora * dQuantDa, oCldAvut.TrovaNdec(0))
            e.Row("pa_IMPOLISTDA") = ArrDbl(dOpPrzora * dQuantDa, oCldAvut.TrovaNdec(0))
            SistemaCampiDaCampiDA(e.Row)
            SistemaPMSalconDaQta(e.Row)

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the general-ledger account: it is checked in ANAGRA and fills
    ''' pa_descontocg.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_contocg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strDescrz As String = ""

        Try

            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row("pa_descontocg") = ""
                Return
            End If

            If Not oCldAvut.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, "ANAGRA", "N", strDescrz, Nothing, "", "", "") Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129611543184324591, "Conto cg inesistente")))
                Return
            Else
                e.Row("pa_descontocg") = strDescrz
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing here. BeforeColUpdate finds it by name and, being Overridable, it lets a
    ''' derived class add checks; the recalculation for this column is in
    ''' AfterColUpdate_xx_tempotask.
    ''' </summary>
    Overridable Sub BeforeColUpdate_xx_tempotask(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub


    ''' <summary>
    ''' Empty hook found by name for pa_pmsalcon; the real handling is in
    ''' AfterColUpdate_pa_pmsalcon.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_pmsalcon(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Empty hook found by name for pa_pmvalrim; the real handling is in
    ''' AfterColUpdate_pa_pmvalrim.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_pmvalrim(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub
    ''' <summary>
    ''' Remaining time typed as hh,mm, ignored while a Sistema* helper is writing it. pa_PMQTARIM
    ''' takes the converted time. The settlement, delivered fields and copies are then recomputed
    ''' with the remaining quantity treated as typed. If the cost rate is nonzero, the remaining
    ''' value becomes rate × remaining quantity, such as 25 × 4 = 100, and the recomputation is
    ''' repeated.
    ''' </summary>
    Overridable Sub AfterColUpdate_xx_tempotask(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            If bInSistemaCampiPM Then Exit Sub

            ' These writes happen outside bInSistemaCampiPM, so a change of pa_PMVALRIM below also
            ' runs AfterColUpdate_pa_pmvalrim.
            e.Row("pa_PMQTARIM") = ConvOra60Ora100(NTSCDec(e.Row("xx_tempotask")), 0)
            If Not NTSCDec(e.Row("pa_PMQTARES")) = 0 And Not NTSCDec(e.Row("pa_PMQTARIM")) = 0 Then
                ' The value is proportional, residual value ÷ residual quantity × remaining
                ' quantity, such as 300 ÷ 10 × 4 = 120. Both quantities must be nonzero, which
                ' keeps the divisor from being zero.
                e.Row("pa_PMVALRIM") = ArrDbl((NTSCDec(e.Row("pa_PMVALRES")) / NTSCDec(e.Row("pa_PMQTARES"))) * NTSCDec(e.Row("pa_PMQTARIM")), oCldAvut.TrovaNdec(0))
            End If
            SistemaPMSalcon(e.Row, True, False)
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, True, False, False)
            SistemaCampiPMdaCampiPMDA(e.Row)
            TrovaCosPrzOra(e.Row)
            If dOpCosora <> 0 Then
                e.Row("pa_PMVALRIM") = ArrDbl(dOpCosora * NTSCDec(e.Row("pa_PMQTARIM")), oCldAvut.TrovaNdec(0))
                SistemaCampiDaCampiDA(e.Row)
                SistemaPMSalcon(e.Row, True, False)
                SistemaCampiRIMDISDaCampiIMPQTA(e.Row, True, False, False)
                SistemaCampiPMdaCampiPMDA(e.Row)

            End If
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Remaining value typed by the user, ignored during Sistema* writes. The code is chosen with
    ''' the value flag, and the recomputation treats pa_PMSALCON as typed, so neither remaining
    ''' field is overwritten.
    ''' </summary>
    Overridable Sub AfterColUpdate_pa_pmvalrim(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If bInSistemaCampiPM Then Exit Sub
            SistemaPMSalcon(e.Row, False, True)
            SistemaCampiRIMDISDaCampiIMPQTA(e.Row, False, False, True)
            SistemaCampiPMdaCampiPMDA(e.Row)
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Settlement code chosen by the user, ignored while a Sistema* helper sets it. S zeroes the
    ''' remaining value, quantity and time. Q and V on a pa_PREVGRUP N row become C, yet their
    ''' zeroing still happens: Q zeroes the remaining quantity, and V zeroes the remaining value and
    ''' recomputes the delivered fields.
    ''' </summary>
    Overridable Sub AfterColUpdate_pa_pmsalcon(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strPmSalcon As String
        Try
            If bInSistemaCampiPM Then Exit Sub
            strPmSalcon = NTSCStr(e.Row("pa_pmsalcon"))
            If strPmSalcon = "S" Then
                e.Row("pa_pmvalrim") = 0
                e.Row("pa_pmqtarim") = 0
                e.Row("xx_tempotask") = 0
            ElseIf strPmSalcon = "Q" Then
                If NTSCStr(e.Row("pa_prevgrup")).Equals("N") Then
                    ' This write runs this handler again for C, which matches no branch. Likewise,
                    ' the xx_tempotask write for S runs AfterColUpdate_xx_tempotask.
                    e.Row("pa_pmsalcon") = "C"
                End If
                e.Row("pa_pmqtarim") = 0
            ElseIf strPmSalcon = "V" Then
                If NTSCStr(e.Row("pa_prevgrup")).Equals("N") Then
                    e.Row("pa_pmsalcon") = "C"
                End If
                e.Row("pa_pmvalrim") = 0
                SistemaCampiRIMDISDaCampiIMPQTA(e.Row, False, True, False)
                SistemaCampiPMdaCampiPMDA(e.Row)
            End If
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' TestSerieMaxLen returns the series in its allowed form, and the proposed value is replaced
    ''' only when that form differs.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_alfdoc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            strErr = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If strErr <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strErr
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Same series adjustment for pa_mmserie.
    ''' </summary>
    Overridable Sub BeforeColUpdate_pa_mmserie(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""

        Try
            strErr = TestSerieMaxLen(NTSCStr(e.ProposedValue), False)
            If strErr <> NTSCStr(e.ProposedValue) Then
                e.ProposedValue = strErr
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Copies the rate pair for the row's pa_TIPORE into dOpCosora and dOpPrzora. The match is
    ''' exact, so blank, lower-case or unlisted codes, as well as H, I, M and P, give 0 for both. It
    ''' only sets the shared fields, and callers read them straight after.
    ''' </summary>
    Overridable Function TrovaCosPrzOra(ByVal dtrTmp As DataRow) As Boolean
        Dim strpatiporettmp As String

        Try
            strpatiporettmp = NTSCStr(dtrTmp("pa_TIPORE"))
            Select Case strpatiporettmp
                Case "N"
                    dOpCosora = dOpCosoran
                    dOpPrzora = dOpPrzoran
                Case "S"
                    dOpCosora = dOpCosoras
                    dOpPrzora = dOpPrzoras
                Case "F"
                    dOpCosora = dOpCosoraf
                    dOpPrzora = dOpPrzoraf
                Case "O"
                    dOpCosora = dOpCosorao
                    dOpPrzora = dOpPrzorao
                Case "G"
                    dOpCosora = dOpCosorag
                    dOpPrzora = dOpPrzorag
                Case "X"
                    dOpCosora = dOpCosorax
                    dOpPrzora = dOpPrzorax
                Case "Y"
                    dOpCosora = dOpCosoray
                    dOpPrzora = dOpPrzoray
                Case "T"
                    dOpCosora = dOpCosorat
                    dOpPrzora = dOpPrzorat
                Case "Q"
                    dOpCosora = dOpCosoraq
                    dOpPrzora = dOpPrzoraq
                Case "U"
                    dOpCosora = dOpCosorau
                    dOpPrzora = dOpPrzorau
                Case "V"
                    dOpCosora = dOpCosorav
                    dOpPrzora = dOpPrzorav
                Case Else
                    dOpCosora = 0
                    dOpPrzora = 0
            End Select

            Return True

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    ''' <summary>
    ''' Hands the new-entry flag, the list of open records, strA, lIITTPrianax and the deleted rows
    ''' to the data object. Its result is not used, and True is returned unless an exception occurs.
    ''' </summary>
    Overridable Function FileSalva(ByVal dttDeleted As DataTable) As Boolean
        Try
            oCldAvut.FileSalva(strDittaCorrente, bSeomNuovo, strListaRkAperti, strA, lIITTPrianax, dttDeleted)
            Return True
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Same call pattern as FileSalva, without the deleted rows.
    ''' </summary>
    Overridable Function FileCancella() As Boolean
        Try
            oCldAvut.FileCancella(strDittaCorrente, bSeomNuovo, strListaRkAperti, strA, lIITTPrianax)
            Return True
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function


    ''' <summary>
    ''' Fills xx_dalle, xx_alle, xx_quant and xx_tempotask from the stored pa_daore, pa_aore,
    ''' pa_quant and pa_pmqtarim through ConvOra100Ora60, row by row. Apri and Nuovo call it before
    ''' attaching the column handlers, so these writes do not trigger any recalculation.
    ''' </summary>
    Overridable Function RiempiColonneUnbound(ByRef ds As DataSet) As Boolean
        Dim nRow As Integer
        Dim drTmp As DataRow

        Try
            With ds.Tables("TTPRIANAX")
                For nRow = 0 To .Rows.Count - 1
                    drTmp = .Rows(nRow)
                    'converto le ore
                    drTmp("xx_dalle") = ConvOra100Ora60(NTSCDec(drTmp("pa_daore")))
                    drTmp("xx_alle") = ConvOra100Ora60(NTSCDec(drTmp("pa_aore")))
                    drTmp("xx_quant") = ConvOra100Ora60(NTSCDec(drTmp("pa_quant")))
                    drTmp("xx_tempotask") = ConvOra100Ora60(NTSCDec(drTmp("pa_pmqtarim")))
                    drTmp = Nothing
                Next nRow
            End With

            Return True

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Passes the document number, converted with NTSCInt, to oCldAvut.AggNuma with the fixed DT,
    ''' blank and 0 arguments, and returns its result. When an error is not rethrown, the result is
    ''' 0.
    ''' </summary>
    Overridable Function AggNuma(ByVal stredDocumento As String) As Integer
        Dim strErr As String = ""
        Try
            Return oCldAvut.AggNuma(strDittaCorrente, "DT", " ", 0, NTSCInt(stredDocumento), True, True, strErr, Nothing)

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Returns the number read by oCldAvut.LegNuma for the same fixed DT, blank and 0 arguments.
    ''' </summary>
    Overridable Function LegNuma() As Integer
        Try
            Return oCldAvut.LegNuma(strDittaCorrente, "DT", " ", 0, True)

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Checks the job in COMMESS, opens it through GetOk2, then passes all form fields to GetOk3. A
    ''' missing job, or one whose co_apmod is S, stops before it is opened, and the message names
    ''' the operator from co_opnomeap. GetOk2 must set nRetorno to 1; GetOk3 is not checked.
    ''' </summary>
    Overridable Function GetOk(ByVal stredDocumento As String, ByVal stredCommessa As String, ByVal stredTask As String, ByVal stredSottocartella As String, _
                                             ByVal stredNomemod As String, ByVal stredNomedoc As String, ByVal stredDestin1 As String, ByVal stredDestin2 As String, _
                                             ByVal stredDestin3 As String, ByVal stredDesCC1 As String, ByVal stredDesCC2 As String, ByVal stredDesCC3 As String, _
                                             ByVal stredDesCC4 As String, ByVal strcbTipotrasm1 As String, ByVal strcbTipotrasm2 As String, ByVal strcbTipotrasm3 As String, _
                                             ByVal strcbTipotrasm4 As String, ByVal strcbTipotrasm5 As String, ByVal strcbTipotrasm6 As String, ByVal strcbTipotrasm7 As String, _
                                             ByVal bckEseguito As Boolean, ByVal stredDataelab As String, ByVal stredOperat As String, ByVal stredOggetto As String, _
                                             ByVal stredRifCliente As String, ByVal stredSerie As String, ByVal stredNumero As String, ByVal stredAnno As String, _
                                             ByVal stredAllegati As String, ByVal strcbInvio As String) As Boolean

        Dim dsTmp As DataSet = Nothing
        Dim nRetorno As Integer
        Try

            oCldAvut.GetOk(strDittaCorrente, lIndtCommessa, dsTmp)

            If dsTmp.Tables("COMMESS").Rows.Count > 0 Then
                'se co_apmod = S , allora è attualmente aperta.. (sia un campo pre-esistente !)
                'allora verifico se è una nuova registrazione .. se nuova registrazione
                'devo eseguire la funzione....
                If NTSCStr(dsTmp.Tables("COMMESS").Rows(0)("co_apmod")) = "S" Then
                    'errore bloccante.
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129612589572518153, "La commessa " & lIndtCommessa & " è attualmente già aperta in modifica dall'operatore " & NTSCStr(dsTmp.Tables("COMMESS").Rows(0)("co_opnomeap")) & ";" & vbCrLf & "dunque non è possibile procedere con l'operazione di inserimento del documento.")))
                    Return False
                End If
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129612589830780811, "La commessa " & lIndtCommessa & " è inesistente." & vbCrLf & "Impossibile procedere. Annullare.")))
                Return False
            End If

            oCldAvut.GetOk2(strDittaCorrente, lIndtCommessa, nRetorno, dsTmp)

            If nRetorno <> 1 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129612615506199270, "Si sono verificati dei problemi nell'aprire la commessa " & lIndtCommessa & " in modifica." & vbCrLf & "Ripetere.")))
                Return False
            End If

            oCldAvut.GetOk3(strDittaCorrente, lIndtCommessa, stredDocumento, stredCommessa, stredTask, stredSottocartella, stredNomemod, stredNomedoc, stredDestin1, stredDestin2, stredDestin3, stredDesCC1, stredDesCC2, _
                            stredDesCC3, stredDesCC4, strcbTipotrasm1, strcbTipotrasm2, strcbTipotrasm3, strcbTipotrasm4, strcbTipotrasm5, strcbTipotrasm6, strcbTipotrasm7, bckEseguito, stredDataelab, stredOperat, stredOggetto, _
                            stredRifCliente, stredSerie, stredNumero, stredAnno, stredAllegati, strcbInvio)

            Return True

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Asks oCldAvut.Load to open lAgcsCommessa. Any nRetorno other than 1 shows a message and sets
    ''' bModifica to False. bModifica is never set to True here, and True is returned in both cases.
    ''' </summary>
    Overridable Function Load(ByRef bModifica As Boolean) As Boolean
        Dim nRetorno As Integer

        Try
            oCldAvut.Load(strDittaCorrente, lAgcsCommessa, nRetorno)

            If nRetorno <> 1 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129614968970731023, "Si sono verificati dei problemi nell'aprire la commessa " & lAgcsCommessa & " in modifica." & vbCrLf & "Impossibile procedere. Uscire dal programma.")))
                bModifica = False
            End If
            Return True

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Loads VALTASK for lAgcsCommessa and lAgcsTaskid into ds and fills xx_valore and xx_valcombo.
    ''' It then stores the set in dsAgcsShared and attaches the Agcs handlers; as in Apri, the fills
    ''' run before the handlers exist. No empty-result check is made.
    ''' </summary>
    Overridable Function ApriFilesAzienda(ByRef ds As DataSet) As Boolean
        Try

            oCldAvut.ApriFilesAzienda(strDittaCorrente, lAgcsCommessa, lAgcsTaskid, ds)

            AgcsRiempiColonneUnbound(ds)

            dsAgcsShared = ds

            'aggancia gli eventi per la gestione degli aggiornamenti
            AddHandler dsAgcsShared.Tables("VALTASK").ColumnChanging, AddressOf AgcsBeforeColUpdate
            AddHandler dsAgcsShared.Tables("VALTASK").ColumnChanged, AddressOf AgcsAfterColUpdate

            bAgcsHasChanges = False
            Return True

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Writes VALTASK from dsAgcsShared with the same activity-log rule as Salva, using the
    ''' strActLog value and log names set by SetDefaultValue, and without a TestPreSalva step.
    ''' </summary>
    Overridable Function AgcsSalva(ByVal bDelete As Boolean) As Boolean
        Dim bRet As Boolean = False

        Try
            'prosegue il salvataggio
            If strActLog <> "-1" Then
                bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "VALTASK", dsAgcsShared.Tables("VALTASK"), "", "", "")
            Else
                bRet = ocldBase.ScriviTabellaSemplice(strDittaCorrente, "VALTASK", dsAgcsShared.Tables("VALTASK"), strActLogProg, strActLogNomOggLog, strActLogDesLog)
            End If
            If bRet Then
                bAgcsHasChanges = False
            End If

            Return bRet

            'gestione errori
        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Undoes the changes of the nRow-th row, counted from zero, among those matching strFilter,
    ''' then clears bAgcsHasChanges. Any error, such as nRow beyond the matches, lands in the empty
    ''' Catch and the function returns False.
    ''' </summary>
    Overridable Function AgcsRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try

            dsAgcsShared.Tables("VALTASK").Select(strFilter)(nRow).RejectChanges()

            bAgcsHasChanges = False
            Return True

            'gestione errori
        Catch ee As Exception
        End Try

    End Function

    ''' <summary>
    ''' Same unchanged-value skip and dispatch as AfterColUpdate, but for VALTASK. It shares
    ''' strPrevCelValue with the main handlers, sets bAgcsHasChanges and calls public
    ''' AgcsAfterColUpdate_ methods.
    ''' </summary>
    Overridable Sub AgcsAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As System.Reflection.MethodInfo
        Dim strMethodToCall As String

        Try
            'se la cella contiene già un valore valido esco
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper + ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            'imposto che qualcosa è cambiato
            bAgcsHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName + "§" + e.Column.ColumnName))

            'valori
            e.Row.EndEdit()
            e.Row.EndEdit()

            'Nome della routine da chiamare
            strMethodToCall = "AgcsAfterColUpdate" + "_" + e.Column.ColumnName.ToLower()

            'Risoluzione "puntatore" a funzione che gestisce questo evento
            '(se non esiste una routine con questo nome esce senza errori)
            mi = Me.GetType.GetMethod(strMethodToCall)

            If Not mi Is Nothing Then
                'Chiamata della routine specifica per la colonna
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Same as BeforeColUpdate for VALTASK, dispatching to public AgcsBeforeColUpdate_ methods such
    ''' as AgcsBeforeColUpdate_xx_valore.
    ''' </summary>
    Overridable Sub AgcsBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErr As String = ""
        Dim strMethodToCall As String
        Dim mi As System.Reflection.MethodInfo

        Try

            'se la cella non è stata modificata esce subito
            If ValoriUguali(e.ProposedValue.ToString(), e.Row(e.Column.ColumnName).ToString()) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper + ";"
                Exit Sub
            End If

            'Trattamento campi lunghi
            If Not CheckCellaShort(e, strErr) Then
                Throw New NTSException(strErr)
            End If

            'NOME della routine da chiamare
            strMethodToCall = "AgcsBeforeColUpdate" + "_" + e.Column.ColumnName.ToLower()

            'risoluzione "puntatore" a funzione che gestisce questo evento
            '(se non esiste una routine con questo nome esce senza errori)
            mi = Me.GetType.GetMethod(strMethodToCall)

            If Not mi Is Nothing Then
                'Chiamata della routine specifica per la colonna
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    ''' <summary>
    ''' Stores the display value in the column chosen by alv_tipcamp: 7 into alv_valdouble, 8 into
    ''' alv_valdata and 10 into alv_valtext. Any other type stores nothing. AgcsRiempiColonneUnbound
    ''' applies the reverse mapping on load.
    ''' </summary>
    Overridable Sub AgcsBeforeColUpdate_xx_valore(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Integrato x Commessa integrata..

        Try
            'cambiato tipo campo..
            Select Case NTSCInt(e.Row("alv_tipcamp"))
                Case 7
                    e.Row("alv_valdouble") = e.ProposedValue.ToString()
                Case 8
                    e.Row("alv_valdata") = e.ProposedValue.ToString()
                Case 10
                    e.Row("alv_valtext") = e.ProposedValue.ToString()

            End Select

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' The combo value and its description both receive the proposed text.
    ''' </summary>
    Overridable Sub AgcsBeforeColUpdate_xx_valcombo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        'Integrato x Commessa integrata..

        Try
            e.Row("alv_valcombo") = e.ProposedValue.ToString()
            e.Row("alv_desval") = e.ProposedValue.ToString()

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Builds xx_valore from the column chosen by alv_tipcamp, using the same 7, 8 and 10 mapping
    ''' as AgcsBeforeColUpdate_xx_valore. For type 20, xx_valcombo gets the COMTTAS description
    ''' found by GetComttas for the task code, field number and combo value. No match gives a single
    ''' space, and rows of other types get an empty string.
    ''' </summary>
    Overridable Function AgcsRiempiColonneUnbound(ByRef ds As DataSet) As Boolean
        ' METODO VIRTUALE PER RIEMPIRE LE COLONNE UNBOUND

        Dim nRow As Integer
        Dim drTmp As DataRow
        Dim dsTtTaconti As DataSet = Nothing

        Try

            With ds.Tables("VALTASK")

                For nRow = 0 To .Rows.Count - 1

                    drTmp = .Rows(nRow)

                    'inizializzazione valore xx_valore
                    Select Case NTSCInt(drTmp("alv_tipcamp"))
                        Case 7
                            drTmp("xx_valore") = NTSCStr(drTmp("alv_valdouble"))
                        Case 8
                            If NTSCStr(drTmp("alv_valdata")) = "" Then
                                drTmp("xx_valore") = ""
                            Else
                                drTmp("xx_valore") = NTSCStr(drTmp("alv_valdata"))
                            End If
                        Case 10
                            drTmp("xx_valore") = NTSCStr(drTmp("alv_valtext"))
                    End Select

                    'trovo il valore combo
                    If NTSCInt(drTmp("alv_tipcamp")) = 20 Then
                        'prelevo descrizione combo se esiste
                        oCldAvut.GetComttas(strDittaCorrente, NTSCStr(drTmp("alv_codttas")), NTSCStr(drTmp("alv_ncampo")), NTSCStr(drTmp("alv_valcombo")), dsTtTaconti)
                        ' dsTtTaconti is passed to each GetComttas call, and its COMTTAS table is
                        ' read right after that call.
                        If dsTtTaconti.Tables("COMTTAS").Rows.Count = 0 Then
                            drTmp("xx_valcombo") = " "
                        Else
                            drTmp("xx_valcombo") = NTSCStr(dsTtTaconti.Tables("COMTTAS").Rows(0)("vt_desval"))
                        End If
                    Else
                        drTmp("xx_valcombo") = ""
                    End If

                    'FINE
                    drTmp = Nothing

                Next nRow

            End With

            Return True

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    Overridable Function Closeing() As Boolean
        'metodo virtuale per gestire la chiusura della maschera
        'da richiamare nel Closeing della toolbar
        Try

            ' Passes the company and lAgcsCommessa to the data object; True is returned once that
            ' call comes back without an exception.
            oCldAvut.Closeing(strDittaCorrente, lAgcsCommessa)

            Return True

        Catch ee As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ee, Me, "", oApp.InfoError, "", False))
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ee, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

End Class
