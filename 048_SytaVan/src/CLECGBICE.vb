' Produces a company's balance-sheet output from its ledger balances. The parameters are checked
' first, then a temporary balances table (TSALDI) is filled through the data object oCldBice, and
' the rounded figures can optionally be forced back into balance. The result is written as a
' spreadsheet, a separator-delimited text file, or a pipe-delimited record file with an XML
' launcher. Callers need this order: Init, then LeggiDatiDitta, which sets dttAnaz and
' strDittaCorrente, then Elabora, which returns dttSaldi, then one of ExportExcel,
' CreaFileBilancioEuropeo or CreaFileNotagen on that table. Validation problems are raised as
' remote events and returned as False, while caught exceptions are either rethrown as NTSException
' or raised as events, as GestErrorCallThrow decides.
Imports System.IO
Imports System.Text

Public Class CLECGBICE
    Inherits CLE__BASN

    ''' <summary>
    ''' Backing values for the read-only Moduli* properties below. They are private and nothing in
    ''' this class assigns them again, so the properties always report these initial numbers.
    ''' </summary>
    Private Moduli_P As Integer = 1, ModuliExt_P As Integer = 1024
    Private ModuliSup_P As Integer = 0, ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0, ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Assigned in Init from the base class's data object. Every database lookup, balance
    ''' calculation and settings write in this class goes through it, so Init must run before any
    ''' other method.
    ''' </summary>
    Public oCldBice As CLDCGBICE
    ''' <summary>
    ''' Company parameter row loaded by LeggiDatiDitta. TestPreElabora, Elabora,
    ''' CreaFileBilancioEuropeo and CreaFileNotagen all read Rows(0) directly, so those calls need
    ''' this table to hold at least one row or the indexing throws.
    ''' </summary>
    Public dttAnaz As New DataTable
    ''' <summary>
    ''' Passed unchanged to the spreadsheet object's PreparaFile in ExportExcel, together with the
    ''' target column and the row limit below.
    ''' </summary>
    Public bResetColonne As Boolean = False
    ''' <summary>
    ''' Row limit handed to PreparaFile in ExportExcel for both the CLE__EXCE and the CLE__CALC
    ''' path.
    ''' </summary>
    Public nMaxExcelRow As Integer = 300
    ''' <summary>
    ''' Chooses the field separator of CreaFileBilancioEuropeo: "|" when True, "," otherwise.
    ''' </summary>
    Public bTCBSeparatorePipe As Boolean
    ''' <summary>
    ''' When True, CreaFileBilancioEuropeo writes "+" before non-negative amounts. Otherwise only
    ''' negative amounts carry a sign character.
    ''' </summary>
    Public bTCBEsponiSegnoPositivo As Boolean
    ''' <summary>
    ''' Chooses between CLE__CALC (True) and CLE__EXCE (False) in ExportExcel. It also decides how
    ''' the finished file is closed or shown.
    ''' </summary>
    Public bLibreOffice As Boolean = False
    ''' <summary>
    ''' Set by TestPreElabora to the bare model file name when that name matches PDC_*.XLSX.
    ''' CreaFileNotagen later takes the company code out of it, so TestPreElabora (through Elabora)
    ''' must run first for that code to be found.
    ''' </summary>
    Public strFileModelNotax As String = ""

    ''' <summary>
    ''' ANSI Win32 INI reader used only by GetNotaxDir. It fills the StringBuilder up to the given
    ''' size and returns the number of characters copied, or the default when the key is absent.
    ''' </summary>
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal section As String, ByVal key As String, ByVal def As String, ByVal retVal As StringBuilder, ByVal size As Integer, ByVal filePath As String) As Integer

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Runs the base initialisation and then binds oCldBice to the data object the base created.
    ''' The result of MyBase.Init is not inspected, so this method returns True whenever no
    ''' exception escapes.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

        ' Replaces only the generic default data-layer name, so a name already set by a subclass
        ' is left alone. It must happen before MyBase.Init, which builds the data object from
        ' strNomeDal.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGBICE"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Me.oCldBice = ocldBase

        ' The data object is initialised with the application object only after the base has
        ' created it and it has been bound to oCldBice.
        Call Me.oCldBice.Init(Me.oApp)

        Return True
    End Function

    ''' <summary>
    ''' Loads the company row from TABANAZ into dttAnaz, passing strDitta both as the code to find
    ''' and as the company, and then records the company for all later lookups. The boolean from
    ''' ValCodiceDb is not examined, so True comes back whenever no exception is raised.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean
        Try
            Call Me.oCldBice.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", Me.dttAnaz)

            ' strDittaCorrente is the company argument for every later ValCodiceDb and oCldBice
            ' call in this class.
            strDittaCorrente = strDitta
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resolves an accounting-year code to its description and its start and end dates, all
    ''' returned through the ByRef parameters. When an error is reported as an event instead of
    ''' thrown, the function falls off the Catch and returns False, the Boolean default.
    ''' </summary>
    Public Overridable Function edEscomp_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strDatini As String, ByRef strDatfin As String) As Boolean
        Dim bTrovato As Boolean = False
        Dim dttLetto As New DataTable

        Try

            ' Code 0 means no year is chosen. It yields an empty description and a range wide
            ' enough to cover any posting, with no database access.
            If nCod = 0 Then
                strDescr = ""
                strDatini = IntSetDate("01/01/1900")
                strDatfin = IntSetDate("31/12/2099")
                Return True
            End If

            ' The code is sent as text, for example 3 becomes "3". strDescr is passed in the
            ' description position, so the lookup is what supplies the description to the caller.
            bTrovato = Me.oCldBice.ValCodiceDb(nCod.ToString, Me.strDittaCorrente, "TABESCO", "N", strDescr, dttLetto)
            If bTrovato = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933490314000, "Codice esercizio contabile |'" & nCod.ToString & "'| inesistente")))
                Return False
            Else
                ' Both dates come from the first returned row and are turned back into short-date
                ' strings, so their format follows the current thread culture.
                strDatini = NTSCDate(dttLetto.Rows(0)("tb_dtineser")).ToShortDateString()
                strDatfin = NTSCDate(dttLetto.Rows(0)("tb_dtfieser")).ToShortDateString()
                Return True
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Validates a reclassification-type code and returns, through strModelloXls, the spreadsheet
    ''' model name stored on it. CercaFoglioXls passes a literal "" for strDescr, and VB then passes
    ''' a temporary copy, so only the model name reaches that caller.
    ''' </summary>
    Public Overridable Function edCodtric_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByRef strModelloXls As String) As Boolean
        Dim bTrovato As Boolean = False
        Dim dttLetto As New DataTable

        Try
            ' Code 0 is accepted without a lookup and strModelloXls is left untouched. A caller
            ' that starts from "" therefore still has "" afterwards.
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            bTrovato = Me.oCldBice.ValCodiceDb(nCod.ToString, Me.strDittaCorrente, "TABTRIC", "N", strDescr, dttLetto)
            If bTrovato = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285580433614000, "Codice tipo riclassificazione inesistente")))
                strDescr = ""
                Return False
            End If

            ' The stored name is trimmed, so a value made only of blanks counts as missing and is
            ' rejected below.
            strModelloXls = NTSCStr(dttLetto.Rows(0)("tb_xslname")).Trim

            If strModelloXls = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285581610634000, "Nome file excel per riclassificazione numero |" & nCod.ToString & "| inesistente")))
                ' The description is cleared on both rejection paths so the caller shows no text
                ' belonging to an unusable code.
                strDescr = ""
                Return False
            End If

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates a ledger account code against ANAGRAS and returns its description by reference.
    ''' strTipoconto is used only to word the error message, for example to say which kind of
    ''' account was meant.
    ''' </summary>
    Public Overridable Function Conto_Validated(ByVal nCod As Integer, ByRef strDescr As String, ByVal strTipoconto As String) As Boolean
        Dim bTrovato As Boolean = False
        Dim dttLetto As New DataTable

        Try

            ' Zero stands for no account and is accepted with an empty description. TestPreElabora
            ' separately rejects zero for the three difference accounts when rounding is
            ' requested.
            If nCod = 0 Then
                strDescr = ""
                Return True
            End If

            bTrovato = Me.oCldBice.ValCodiceDb(nCod.ToString, Me.strDittaCorrente, "ANAGRAS", "N", strDescr, dttLetto)
            If bTrovato = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933506070000, "Codice conto |" & strTipoconto & "| contabile |'" & nCod.ToString & "'| inesistente")))
                strDescr = ""
                Return False
            Else
                Return True
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the bare spreadsheet model name for an elaboration type, or "" after raising an
    ''' event. -1 reads ac_xlscee from the company's ANADITAC row, any other negative value reads
    ''' ac_xlsric, and zero or positive values go through edCodtric_Validated. The name is accepted
    ''' only when the file exists under oApp.OfficeDir.
    ''' </summary>
    Public Overridable Function CercaFoglioXls(ByVal nTipoElab As Integer) As String
        Dim strRetVal As String = ""
        Dim dttDitta As New DataTable

        Try

            If nTipoElab < 0 Then
                'Cerco nome del foglio XLS nell'anagrafica ditta (che è il campo modificabile da utenze ora non più astratte)
                Me.oCldBice.ValCodiceDb(strDittaCorrente, strDittaCorrente, "ANADITAC", "S", "", dttDitta)

                ' With no ANADITAC row for the company, neither column can be read, so the method
                ' stops before indexing Rows(0).
                If dttDitta.Rows.Count = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286315449800000, "Manca inizializzazione azienda. Impossibile continuare.")))
                    Return ""
                End If
                ' Only -1 selects the first column. A value of -2, or any lower one, falls to
                ' ac_xlsric.
                If nTipoElab = -1 Then
                    strRetVal = NTSCStr(dttDitta.Rows(0)("ac_xlscee")).Trim
                Else
                    strRetVal = NTSCStr(dttDitta.Rows(0)("ac_xlsric")).Trim
                End If

                ' A blank column means the company was set up without a model for this kind of
                ' output.
                If strRetVal = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286315820300000, "Nome del foglio Excel del Bilancio CEE/riclassificato non trovato in inizializzazione azienda.")))
                    Return ""
                End If

            Else

                'Cerco nome del foglio XLS del tipo riclassificazione
                If Me.edCodtric_Validated(nTipoElab, "", strRetVal) = False Then Return ""

            End If

            'Controllo che il file XLS esista!
            If File.Exists(oApp.OfficeDir & "\" & strRetVal) = False Then
                ' The existence check uses OfficeDir & "\" & name. For type 0, edCodtric_Validated
                ' leaves the name as "", the path is just the folder, File.Exists returns False
                ' for a folder, and this message is raised.
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286317327572000, "Impossibile trovare il file Excel del bilancio CEE/riclassificato: '|" & Me.oApp.OfficeDir & "\" & strRetVal & "|'.")))
                Return ""
            End If

            Return strRetVal

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
                Return ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' Checks the Elabora parameters in a fixed order and stops at the first failure with an event.
    ''' Despite its role as a check, it can also overwrite strModel with a fresh copy from the
    ''' models folder and set strFileModelNotax, so it has side effects on disk and on this object.
    ''' </summary>
    Public Overridable Function TestPreElabora(ByVal nCodTric As Integer, ByVal nEscomp As Integer, ByVal bArrotondaImporti As Boolean, ByVal nContoP As Integer, ByVal nContoE As Integer, ByVal nContoO As Integer, ByVal strFile As String, ByVal strModel As String, ByVal bConsEsPrec As Boolean) As Boolean
        Dim dttContabile As New DataTable
        Dim strModelName As String = ""
        Dim strNotaxDir As String = ""

        Try

            ' A year code of zero is rejected here, although edEscomp_Validated accepts zero as
            ' "no year".
            If nEscomp = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285556552092000, "Codice esercizio contabile |'" & nEscomp.ToString & "'| inesistente")))
                Return False
            End If

            ' The three difference accounts are needed only when rounding is requested for the
            ' built-in layouts (negative codes). User-defined types (positive codes) skip this
            ' block entirely.
            If bArrotondaImporti And nCodTric < 0 Then

                If nContoP = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285569291492000, "Codice conto patrimoniale non impostato e opzione di Bilancio con importi arrotondati selezionata. Elaborazione interrotta")))
                    Return False
                End If
                If nContoE = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285572903982000, "Codice conto economico non impostato e opzione di Bilancio con importi arrotondati selezionata. Elaborazione interrotta")))
                    Return False
                End If
                If nContoO = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285572921454000, "Codice conto d'ordine non impostato e opzione di Bilancio con importi arrotondati selezionata. Elaborazione interrotta")))
                    Return False
                End If

                ' Rows(0) is read right after the lookup, so the account is expected to exist. A
                ' zero code was already rejected above, but a non-zero code missing from ANAGRAS
                ' makes the indexing throw, and the Catch reports it.
                Me.oCldBice.ValCodiceDb(nContoP.ToString, Me.strDittaCorrente, "ANAGRAS", "N", "", dttContabile)
                If nCodTric = -1 Then
                    ' For layout -1 both CEE reference fields must be filled. Because of Or, one
                    ' blank field is enough to stop, for example an_kpccee set and an_kpccee2
                    ' blank.
                    If NTSCStr(dttContabile.Rows(0)("an_kpccee")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_kpccee2")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933582822000, "Il Conto differenza Stato patrimoniale non ha i riferimenti al piano dei conti CEE. Elaborazione interrotta")))
                        Return False
                    End If
                Else
                    ' Every negative code other than -1 checks the pair of reclassified-plan
                    ' fields instead, under the same both-must-be-filled rule.
                    If NTSCStr(dttContabile.Rows(0)("an_rifricd")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_rifrica")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285573883350000, "Il Conto differenza Stato patrimoniale non ha i riferimenti al piano dei conti RICLASSIFICATO. Elaborazione interrotta")))
                        Return False
                    End If
                End If

                ' The same two-field check is repeated for the economic difference account.
                ' dttContabile is reused, and ValCodiceDb is relied on to replace its previous
                ' contents.
                Me.oCldBice.ValCodiceDb(nContoE.ToString, Me.strDittaCorrente, "ANAGRAS", "N", "", dttContabile)
                If nCodTric = -1 Then
                    If NTSCStr(dttContabile.Rows(0)("an_kpccee")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_kpccee2")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285574990794000, "Il Conto differenza Conto Economico non ha i riferimenti al piano dei conti CEE. Elaborazione interrotta")))
                        Return False
                    End If
                Else
                    If NTSCStr(dttContabile.Rows(0)("an_rifricd")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_rifrica")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285575028702000, "Il Conto differenza Conto Economico non ha i riferimenti al piano dei conti RICLASSIFICATO. Elaborazione interrotta")))
                        Return False
                    End If
                End If

                ' The third check covers the memorandum-account difference account, with the same
                ' rules.
                Me.oCldBice.ValCodiceDb(nContoO.ToString, Me.strDittaCorrente, "ANAGRAS", "N", "", dttContabile)
                If nCodTric = -1 Then
                    If NTSCStr(dttContabile.Rows(0)("an_kpccee")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_kpccee2")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285575465034000, "Il Conto differenza Conti D'ordine non ha i riferimenti al piano dei conti CEE. Elaborazione interrotta")))
                        Return False
                    End If
                Else
                    If NTSCStr(dttContabile.Rows(0)("an_rifricd")).Trim = "" Or NTSCStr(dttContabile.Rows(0)("an_rifrica")).Trim = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128285575485314000, "Il Conto differenza Conti D'ordine non ha i riferimenti al piano dei conti RICLASSIFICATO. Elaborazione interrotta")))
                        Return False
                    End If
                End If

            End If

            ' Only emptiness is tested for the output file name. Whether it can be created is left
            ' to the File.Copy in Elabora.
            If strFile.Trim = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286364946930000, "Il nome del file .XLS da creare deve essere impostato prima di avviare l'elaborazione. Elaborazione interrotta")))
                Return False
            End If

            ' Elabora has already prefixed strModel with OfficeDir when it was non-empty, so this
            ' test catches only a model name left blank by the caller.
            If strModel.Trim = "" Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286364451942000, "Il nome del file 'modello' deve essere impostato prima di avviare l'elaborazione. Elaborazione interrotta")))
                Return False
            End If

            'Se arriva il percorso prendo solo il nome del file
            strModelName = Path.GetFileName(strModel)
            ' For example, a model path ending in pdc_51.xlsx passes the case-insensitive test,
            ' strFileModelNotax becomes "pdc_51.xlsx", and CreaFileNotagen later extracts "51"
            ' from it.
            If strModelName.ToUpper.StartsWith("PDC_") And strModelName.ToUpper.EndsWith(".XLSX") Then
                strFileModelNotax = strModelName
                ' Asks for the models folder. An empty result, when the INI key is missing or
                ' unreadable, skips the copy, and strModel must then already exist.
                strNotaxDir = GetNotaxDir(True)
                If strNotaxDir <> "" Then
                    ' The target's attributes are reset first because File.Copy with overwrite
                    ' fails on a read-only destination.
                    If File.Exists(strModel) Then File.SetAttributes(strModel, FileAttributes.Normal)
                    File.Copy(strNotaxDir & "\" & strModelName, strModel, True)
                End If
            End If

            ' The error text shows the full path that was tested, including the OfficeDir prefix
            ' added by Elabora.
            If File.Exists(strModel) = False Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128287189344388000, "Nome del file 'modello' '|" & strModel & " |' non trovato. Elaborazione interrotta")))
                Return False
            End If

            ' Prior-year balances are allowed only when nEscomp is the company's current year,
            ' tb_escomp. For example, nEscomp 5 with tb_escomp 6 fails here.
            If bConsEsPrec And nEscomp <> NTSCInt(dttAnaz.Rows(0)("tb_escomp")) Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933637578000, "Non è consentito considerare nei saldi anche l'esercizio precedente se l'elaborazione non è relativa all'esercizio in corso della ditta")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
                Return False
            End If
        End Try
    End Function

    ''' <summary>
    ''' Drives the whole calculation. It validates, prepares the output file from the model, fills
    ''' TSALDI for instance lIITSaldi through oCldBice.CreaSaldi, and optionally adds a virtual
    ''' profit or loss entry, section references and rounding corrections. Finally it loads the
    ''' balances into dttSaldi for the export methods. It returns False on any stop, including a
    ''' "NO" reply from the user and errors reported as events.
    ''' </summary>
    Public Overridable Function Elabora(ByVal nCodTric As Integer, ByVal nEscomp As Integer, ByVal strDatIni As String, ByVal strDatFin As String, ByVal bArrotondaImporti As Boolean, ByVal nContoP As Integer, ByVal nContoE As Integer, ByVal nContoO As Integer, ByVal strTipreg As String, ByVal nColSaldi As Integer, ByVal bConsEsPrec As Boolean, ByVal bNonConsRegChiu As Boolean, ByVal strFile As String, ByVal strModel As String, ByVal bKillFile As Boolean, ByVal lIITSaldi As Integer, ByVal strPnInt As String, ByRef dttSaldi As DataTable) As Boolean
        Dim strDatiniEsprec As String = "", strDatfinEsprec As String = ""
        Dim nEscomp_Old As Integer = 0, dttEscomp As New DataTable
        Dim nImporto As Integer = 0, decUtilePerdita As Decimal = 0, nCoEco As Integer = 0
        Dim nCorisut As Integer = 0, nCorisperd As Integer = 0, nCollU_P As Integer = 0
        Dim nCollP_P As Integer = 0
        Dim drlTsal As DataRow() = Nothing
        Try
            ' The caller passes only the model's file name. It becomes a path under OfficeDir
            ' here, before TestPreElabora checks that it exists.
            If strModel <> "" Then strModel = oApp.OfficeDir & "\" & strModel

            If TestPreElabora(nCodTric, nEscomp, bArrotondaImporti, nContoP, nContoE, nContoO, strFile, strModel, bConsEsPrec) = False Then Return False

            'Trovo/creo il file che conterra' le registrazioni
            If File.Exists(strFile) = False Then
                ' A missing output file is created as a copy of the model. An existing one is
                ' replaced only when bKillFile is True, and otherwise kept as it is.
                File.Copy(strModel, strFile)
            Else
                If bKillFile = True Then
                    File.SetAttributes(strFile, FileAttributes.Normal)
                    File.Copy(strModel, strFile, True)
                Else

                End If
            End If
            ' Runs in every branch, so a read-only output file left from an earlier run can still
            ' be written by the spreadsheet step.
            File.SetAttributes(strFile, FileAttributes.Normal)

            ' Prior-year balances need the company flag tb_azdoppes = "S". Without it the option
            ' is switched off with a warning instead of stopping, and nEscomp_Old stays 0.
            If NTSCStr(dttAnaz.Rows(0)("tb_azdoppes")) <> "S" And bConsEsPrec Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128287185989296000, "Non è consentito considerare nei saldi anche l'esercizio precedente  se l'elaborazione non è relativa all'esercizio in corso della ditta")))
                bConsEsPrec = False
                nEscomp_Old = 0
            Else
                ' The previous year's code comes from the company row. It is used only when
                ' bConsEsPrec is still True.
                nEscomp_Old = NTSCInt(dttAnaz.Rows(0)("tb_escompp"))
            End If

            'Trovo date inizio e fine dell'esercizio precedente.
            If nEscomp_Old <> 0 And bConsEsPrec = True Then
                ' The previous year's date range is read only when a code exists. If no row is
                ' found, both prior-year date strings stay "" when passed to CreaSaldi.
                Call oCldBice.ValCodiceDb(nEscomp_Old.ToString, Me.strDittaCorrente, "TABESCO", "N", "", dttEscomp)
                If dttEscomp.Rows.Count > 0 Then
                    strDatiniEsprec = NTSCDate(dttEscomp.Rows(0)("tb_dtineser")).ToShortDateString
                    strDatfinEsprec = NTSCDate(dttEscomp.Rows(0)("tb_dtfieser")).ToShortDateString
                    ' The prior-year end is pushed six months later. AddMonths keeps the day where
                    ' possible and clamps it to the target month's last day, so a year ending on
                    ' the 31st of December moves to the 30th of June.
                    strDatfinEsprec = NTSCDate(strDatfinEsprec).AddMonths(6).ToShortDateString
                End If
                dttEscomp.Clear()
            End If

            ' The temporary balances for this instance id are reset before CreaSaldi fills them
            ' for this run. CreaSaldi also returns decUtilePerdita and nImporto by reference.
            Me.oCldBice.ResetTblInstId("TSALDI", False, lIITSaldi)

            '************** Creo SALDI degli ultimi registri
            If Me.oCldBice.CreaSaldi(Me.strDittaCorrente, nCodTric, lIITSaldi, nEscomp, strDatIni, strDatFin, strPnInt, bNonConsRegChiu, bConsEsPrec, nEscomp_Old, strDatiniEsprec, strDatfinEsprec, dttAnaz.Rows(0)("tb_azcodpcon").ToString(), decUtilePerdita, nImporto) = False Then Return False

            ' A zero nImporto from CreaSaldi is treated as "nothing to report", so the run stops
            ' before any export.
            If nImporto = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286413238398000, "Nessun movimento di Prima Nota (o mancanza di conti collegati) nell'intervallo di date e nell'esercizio specificato.")))
                Return False
            End If

            'Se è stata fatta l'elaborazione dell'esercizio precedente 
            'e se la utile/perdita proveniente dall'elaborazione è diversa da zero
            'riapro il formato convertito per aggiungere le colonne del riferimento 
            'relativo all'utile/perdita 
            If bConsEsPrec = True And decUtilePerdita <> 0 Then
                ' Profit and loss settings are read from TABPECG row "1". Each (counterpart,
                ' account) pair is turned into a single account code by TrovaContoDaContrEConto.
                Call Me.oCldBice.ValCodiceDb("1", Me.strDittaCorrente, "TABPECG", "N", "", dttEscomp)

                nCollU_P = Me.oCldBice.TrovaContoDaContrEConto(Me.strDittaCorrente, NTSCInt(dttEscomp.Rows(0)("tb_contrutile")), NTSCInt(dttEscomp.Rows(0)("tb_conutile")))
                nCollP_P = Me.oCldBice.TrovaContoDaContrEConto(Me.strDittaCorrente, NTSCInt(dttEscomp.Rows(0)("tb_contrperd")), NTSCInt(dttEscomp.Rows(0)("tb_conperd")))

                nCorisut = Me.oCldBice.TrovaContoDaContrEConto(Me.strDittaCorrente, NTSCInt(dttEscomp.Rows(0)("tb_contrris")), NTSCInt(dttEscomp.Rows(0)("tb_conris")))
                nCorisperd = Me.oCldBice.TrovaContoDaContrEConto(Me.strDittaCorrente, NTSCInt(dttEscomp.Rows(0)("tb_contrrisp")), NTSCInt(dttEscomp.Rows(0)("tb_conrisp")))

                ' decUtilePerdita is never zero here because of the outer test. A positive value
                ' picks the profit account and a negative one the loss account.
                If decUtilePerdita > 0 Then
                    nCoEco = nCollU_P
                Else
                    nCoEco = nCollP_P
                End If

                dttEscomp.Clear()
                ' A missing account only warns, and elaboration goes on without the virtual profit
                ' or loss entry.
                If nCoEco = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128286993607674000, "Manca conto dell'utile/perdita su impostazioni contropartite della ditta |" & Me.strDittaCorrente & "|! Non eseguo la registrazione virtuale utile/perdita!")))
                Else
                    ' Adds the year's result as a balance on the chosen account in the same TSALDI
                    ' instance, so it takes part in the sections and rounding that follow.
                    Me.oCldBice.AddUtilePerdita(Me.strDittaCorrente, nCoEco, decUtilePerdita, lIITSaldi)
                End If

            End If


            ' Section descriptions are refreshed only for the built-in layouts when prior-year
            ' balances were included.
            If bConsEsPrec And nCodTric < 0 Then
                If Me.oCldBice.AggiornaDessez(Me.strDittaCorrente, nCodTric, lIITSaldi) = False Then Return False
            End If

            ' Positive codes are user reclassification types and get the functional-account
            ' update. Code 0 gets neither this nor the block above. The company's tb_azprofes flag
            ' is turned into a Boolean for the call.
            If nCodTric > 0 Then
                If Me.oCldBice.AggiornaContofunzionamento(Me.strDittaCorrente, nCodTric, IIf(dttAnaz.Rows(0)("tb_azprofes").ToString() = "S", True, False), lIITSaldi) = False Then Return False
            End If

            'Forzo lo sbilancio 
            If bArrotondaImporti And nCodTric < 0 Then
                ' Rounding is applied only to the built-in layouts. The three contra accounts were
                ' already checked by TestPreElabora.
                If ArrotondaImporti(lIITSaldi, nContoP, nContoE, nContoO, nCodTric) = False Then Return False
            End If

            '*************** Leggo TEMPORANEA SALDI da passare al gestore per la trasformazione in FILE EXCEL :) 
            If Me.oCldBice.GetSaldi(Me.strDittaCorrente, lIITSaldi, 0, dttSaldi) = False Then Return False

            ' Reads the rows loaded by GetSaldi in mode 0. A null sa_dessez marks an account with
            ' a non-zero balance but no reference to the target plan. Such accounts are counted
            ' and the user is asked whether to go on.
            drlTsal = dttSaldi.Select("sa_dessez is Null AND sa_saldo <> 0")
            If drlTsal.Length > 0 Then
                Dim evtArgs As New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 128287061397916000, "Esistono |" & drlTsal.Length.ToString & "| conti, movimentati in Prima Nota, che non possiedono il riferimento ai conti del bilancio riclassificato. Precedere ugualmente? "))
                Me.ThrowRemoteEvent(evtArgs)
                ' Only the exact reply "NO" aborts. Any other RetValue, including an empty one
                ' from a handler that does not answer, lets the run continue.
                If evtArgs.RetValue = "NO" Then Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Makes the whole-number statements balance. Section targets come from GetSaldi mode 1, and
    ''' rows are rounded one by one from GetSaldi mode 2. For each section, the gap between the
    ''' target and the sum of rounded rows is written as an extra balance on the matching contra
    ''' account through WriTsaldiEuro. A and B together form the balance sheet and go to nContoP. C
    ''' goes to nContoE and D to nContoO. Before that, the three accounts are stored as recent
    ''' per-company settings.
    ''' </summary>
    Public Overridable Function ArrotondaImporti(ByVal lIITSaldi As Integer, ByVal nContoP As Integer, ByVal nContoE As Integer, ByVal nContoO As Integer, ByVal nCodTric As Integer) As Boolean
        Dim decAppo(3) As Decimal, dttSaldi As New DataTable
        Dim nI As Integer = 0, decResto As Decimal = 0, decTotPatr As Decimal = 0, strOldSez As String = ""
        Try
            ' decAppo(0) is never used. Index 1 holds the balance-sheet total (A, B and any other
            ' section), 2 the economic total (C), and 3 the memorandum total (D).
            For nI = 1 To 3 : decAppo(nI) = 0 : Next

            'Registro il conto delle contropartite
            Call Me.oCldBice.SaveSettingBusDitt(Me.strDittaCorrente, "BSCGBICE", "Recent", ".", "Patrimoniale", NTSCStr(nContoP), " ", "NS.", "NS.", "...")
            Call Me.oCldBice.SaveSettingBusDitt(Me.strDittaCorrente, "BSCGBICE", "Recent", ".", "Economico", NTSCStr(nContoE), " ", "NS.", "NS.", "...")
            Call Me.oCldBice.SaveSettingBusDitt(Me.strDittaCorrente, "BSCGBICE", "Recent", ".", "Ordine", NTSCStr(nContoO), " ", "NS.", "NS.", "...")

            ' Mode 1 is expected to yield one total per SEZBIL. A plain assignment for A and +=
            ' for B and others assumes the A row arrives before the rows that add to index 1.
            If Me.oCldBice.GetSaldi(Me.strDittaCorrente, lIITSaldi, 1, dttSaldi) = False Then Return False

            'Prima cosa calcolo i totali per sezione di A B C D...
            For nI = 0 To dttSaldi.Rows.Count - 1
                strOldSez = dttSaldi.Rows(nI)("SEZBIL").ToString.ToUpper()
                If strOldSez = "A" Then
                    decAppo(1) = ArrDbl(NTSCDec(dttSaldi.Rows(nI)("Saldo")))
                ElseIf strOldSez = "B" Then
                    decAppo(1) += ArrDbl(NTSCDec(dttSaldi.Rows(nI)("Saldo")))
                ElseIf strOldSez = "C" Then
                    decAppo(2) = ArrDbl(NTSCDec(dttSaldi.Rows(nI)("Saldo")))
                ElseIf strOldSez = "D" Then
                    decAppo(3) = ArrDbl(NTSCDec(dttSaldi.Rows(nI)("Saldo")))
                Else
                    decAppo(1) += ArrDbl(NTSCDec(dttSaldi.Rows(nI)("Saldo")))
                End If
            Next
            ' The first table is emptied so the same object can receive the mode 2 rows.
            dttSaldi.Clear()

            'Necessario per avere il segno giusto dei totali!
            If Math.Abs(decAppo(1) + decAppo(2)) < 2 Then decAppo(1) = decAppo(2) * -1

            '***************************************************** 
            'Adesso, ciclo per sistemare l'eventuale resto dell'importo arrotondato
            'per evitare lo squilibrio 
            If Me.oCldBice.GetSaldi(Me.strDittaCorrente, lIITSaldi, 2, dttSaldi) = False Then Return False
            decResto = 0
            ' A single space means no section has been seen yet, so the first row opens a run
            ' without flushing anything.
            strOldSez = " "
            For nI = 0 To dttSaldi.Rows.Count - 1
                ' Rows must arrive grouped by SEZBIL. Each unbroken run of one section is summed
                ' and then checked when the section changes, so a section split into two runs
                ' would be checked twice on partial sums.
                If strOldSez.ToUpper() = dttSaldi.Rows(nI)("SEZBIL").ToString.ToUpper() Then
                    ' Each row is rounded before it is added. Math.Round on Decimal uses banker's
                    ' rounding, so 2.5 becomes 2 and 3.5 becomes 4.
                    decResto = ArrDbl(decResto + Math.Round(NTSCDec(dttSaldi.Rows(nI)("Saldo"))))
                Else
                    If strOldSez <> " " Then
                        Select Case strOldSez
                            Case "A"
                                ' The rounded total of A is only stored. It is checked together
                                ' with B, because the balance-sheet target covers both sections.
                                decTotPatr = ArrDbl(decResto)
                            Case "B"
                                If decAppo(1) <> ArrDbl(decResto + decTotPatr) Then
                                    ' For example, with target 0, A rounded to 300 and B rounded
                                    ' to -301, the sum is -1 and a correction of 0 - (-1) = 1 goes
                                    ' to nContoP.
                                    If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoP, ArrDbl(decAppo(1) - (decResto + decTotPatr)), nCodTric) = False Then
                                        dttSaldi.Clear()
                                        Return False
                                    End If
                                End If
                                ' Reset after B so that later sections outside A to D are not
                                ' compared with A's total again.
                                decTotPatr = 0
                            Case "C"
                                If decAppo(2) <> decResto Then
                                    ' For example, a C target of -1200 and rounded C rows summing
                                    ' to -1199 give a correction of -1 on nContoE.
                                    If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoE, ArrDbl(decAppo(2) - decResto), nCodTric) = False Then
                                        dttSaldi.Clear()
                                        Return False
                                    End If
                                End If
                            Case "D"
                                If decAppo(3) <> decResto Then
                                    If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoO, ArrDbl(decAppo(3) - decResto), nCodTric) = False Then
                                        dttSaldi.Clear()
                                        Return False
                                    End If
                                End If
                            Case Else
                                ' Sections other than A to D add to the balance-sheet carry. If
                                ' they come before B they are included in B's check, and if they
                                ' come after it they are checked once at the end.
                                decTotPatr = ArrDbl(decTotPatr + decResto)
                        End Select
                    End If
                    strOldSez = dttSaldi.Rows(nI)("SEZBIL").ToString.ToUpper()
                    decResto = ArrDbl(Math.Round(NTSCDec(dttSaldi.Rows(nI)("Saldo"))))
                End If
            Next
            ' The loop only flushes a run when the section changes, so the last run is settled
            ' here with the same rules.
            Select Case strOldSez
                Case "A"
                    decTotPatr = ArrDbl(decResto)
                Case "B"
                    If decAppo(1) <> ArrDbl(decResto + decTotPatr) Then
                        If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoP, ArrDbl(decAppo(1) - (decResto + decTotPatr)), nCodTric) = False Then
                            dttSaldi.Clear()
                            Return False
                        End If
                    End If
                    decTotPatr = 0
                Case "C"
                    If decAppo(2) <> decResto Then
                        If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoE, ArrDbl(decAppo(2) - decResto), nCodTric) = False Then
                            dttSaldi.Clear()
                            Return False
                        End If
                    End If
                Case "D"
                    If decAppo(3) <> decResto Then
                        If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoO, ArrDbl(decAppo(3) - decResto), nCodTric) = False Then
                            dttSaldi.Clear()
                            Return False
                        End If
                    End If
                Case Else
                    decTotPatr = ArrDbl(decTotPatr + decResto)
            End Select
            dttSaldi.Clear()


            'Qui se expPatr non è zero, vuol dire che ci sono C.O. che non si sono legati a conti del bilancio ministeriale
            If decTotPatr <> 0 Then
                If decAppo(1) <> decTotPatr Then
                    If Me.oCldBice.WriTsaldiEuro(strDittaCorrente, lIITSaldi, nContoP, ArrDbl(decAppo(1) - decTotPatr), nCodTric) = False Then Return False
                End If
                decTotPatr = 0
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one delimited line per mapped account with a non-zero balance. The model is read
    ''' through GetDataBilEur into a table whose columns F1, F3 and F4 hold the code, internal code
    ''' and grouping flag. Each account's two target codes are found according to nCodTric and
    ''' checked against the model, and a line is written only when both resolve to a non-empty
    ''' internal code. The whole text is built in memory and written in one go to strFile.
    ''' </summary>
    Public Overridable Function CreaFileBilancioEuropeo(ByRef dttSaldi As DataTable, ByVal strFileModel As String, ByVal strFile As String, ByVal nCodTric As Integer, ByVal bArrotondaImporti As Boolean) As Boolean
        Dim dttAnagraEuro As New DataTable, strMsgError As String = ""
        Dim strFileCEE As String = "", strSep As String
        Dim nCesp As Integer = 0
        Dim strCoCeeP As String = "", strCoRicP As String = ""
        Dim drlSaldi() As DataRow = Nothing, drlCee() As DataRow = Nothing
        Dim strCoCee As String = "", strCoRic As String = ""
        Dim dttAnagra As New DataTable, decSaldo As Decimal = 0, strDes As String = ""
        Dim bPassa As Boolean = False

        Try

            ' An empty strMsgError with a False result stops silently, leaving any report to
            ' GetDataBilEur itself.
            If Me.oCldBice.GetDataBilEur(strFileModel, dttAnagraEuro, strMsgError) = False Then
                If strMsgError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strMsgError))
                Return False
            End If

            'per ogni ANALITICO (conto profondo> 0 aventi un SALDO CON SEGNO e A.E. non vuota, cerco il corrispondente in SOTCON
            drlSaldi = dttSaldi.Select("sa_saldo <> 0 AND not sa_dessez is null AND sa_dessez <> ''")

            For nI As Integer = 0 To drlSaldi.Length - 1

                nCesp = NTSCInt(drlSaldi(nI)("sa_sotcon"))

                ' Layout -1 uses the two CEE fields and -2 the two reclassified-plan fields. In
                ' both, each code falls back to the other when blank, so one filled field supplies
                ' both codes. An account with both fields blank is skipped.
                If nCodTric = -1 Then
                    Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                    If NTSCStr(dttAnagra.Rows(0)("an_kpccee")) = "" And NTSCStr(dttAnagra.Rows(0)("an_kpccee2")) = "" Then Continue For

                    strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_kpccee2"))
                    If strCoRicP = "" Then strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_kpccee"))

                    strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_kpccee"))
                    If strCoCeeP = "" Then strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_kpccee2"))

                    dttAnagra.Clear()
                Else
                    If nCodTric = -2 Then
                        Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                        If NTSCStr(dttAnagra.Rows(0)("an_rifricd")) = "" And NTSCStr(dttAnagra.Rows(0)("an_rifrica")) = "" Then Continue For

                        strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_rifrica"))
                        If strCoRicP = "" Then strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_rifricd"))

                        strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_rifricd"))
                        If strCoCeeP = "" Then strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_rifrica"))

                        dttAnagra.Clear()
                    Else

                        bPassa = False
                        Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                        ' For user types, a non-zero an_funzion replaces the account with its
                        ' functional account. The output line then shows that code, not the
                        ' original sa_sotcon.
                        If NTSCInt(dttAnagra.Rows(0)("an_funzion")) <> 0 Then
                            nCesp = NTSCInt(dttAnagra.Rows(0)("an_funzion"))
                            bPassa = True
                        End If
                        dttAnagra.Clear()

                        If Me.oCldBice.GetRiferimContoFunzion(Me.strDittaCorrente, nCesp, bPassa, nCodTric, IIf(dttAnaz.Rows(0)("tb_azprofes").ToString() = "S", True, False), strCoCeeP, strCoRicP) = False Then Continue For
                        If strCoCeeP = "" And strCoRicP = "" Then Continue For
                    End If
                End If

                ' Val turns the code into a number before matching, so "0012" is looked up as F1 =
                ' '12'. A code that does not start with digits becomes 0.
                drlCee = dttAnagraEuro.Select("F1 = '" & Val(strCoCeeP) & "'")
                If drlCee.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933694830000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' inesistente in B.E.! ")))
                    strCoCee = ""
                Else
                    ' F3 supplies the internal code written to the file. A blank F3 or a grouping
                    ' row (F4 = "SI") raises a warning. The blank case drops the line below, but a
                    ' grouping row is still written.
                    strCoCee = NTSCStr(drlCee(0).Item("F3"))
                    If strCoCee = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933756606000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' che non ha cod.int.!")))
                    End If
                    If NTSCStr(drlCee(0).Item("F4")) = "SI" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128846933819006000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' di raggruppamento (non ammesso)!")))
                    End If
                End If

                drlCee = dttAnagraEuro.Select("F1 = '" & Val(strCoRicP) & "'")
                If drlCee.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128287264367614000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' inesistente in B.E.! ")))
                    strCoRic = ""
                Else
                    strCoRic = NTSCStr(drlCee(0).Item("F3"))
                    If strCoRic = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128287265603602000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' che non ha cod.int.!")))
                    End If
                    If NTSCStr(drlCee(0).Item("F4")) = "SI" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 128287266285624000, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' di raggruppamento (non ammesso)!")))
                    End If
                End If

                ' Both internal codes must be non-empty, because an unknown code in either lookup
                ' sets its variable to "" and the line is left out.
                If Not (strCoCee = "" Or strCoRic = "") Then
                    If bTCBSeparatorePipe = True Then
                        strSep = "|"
                    Else
                        strSep = ","
                    End If
                    decSaldo = NTSCDec(drlSaldi(nI)("sa_saldo"))
                    ' Quotes and commas are replaced by blanks so the description cannot break the
                    ' comma-separated layout. The description is then padded or cut to exactly 30
                    ' characters.
                    strDes = (NTSCStr(drlSaldi(nI).Item("sa_descr")).Replace("'", " ")).Replace(",", " ")
                    ' The line layout is: account zero-padded to 9 digits, description, primary
                    ' code and its internal code, secondary code and its internal code, the
                    ' literal FALSO, then a sign of "-", "+" or nothing.
                    strFileCEE += nCesp.ToString.PadLeft(9, "0"c) & strSep & strDes.PadRight(30).Substring(0, 30) & strSep & strCoCeeP & strSep & strCoCee & strSep & strCoRicP & strSep & strCoRic & strSep & "FALSO" & strSep & IIf(decSaldo < 0, "-", IIf(bTCBEsponiSegnoPositivo, "+", "")).ToString()
                    If bArrotondaImporti Then
                        ' With rounding the amount is 12 integer digits. Otherwise it has 9
                        ' integer digits and 2 decimals, for example -1234.5 is written as
                        ' -000001234.50. Replace turns a comma decimal separator from the current
                        ' culture into a dot.
                        strFileCEE += Math.Abs(decSaldo).ToString("000000000000").Replace(",", ".")
                    Else
                        strFileCEE += Math.Abs(decSaldo).ToString("000000000.00").Replace(",", ".")
                    End If
                    strFileCEE += vbCrLf
                End If

            Next

            ' StreamWriter(path) replaces any existing file. When no line qualified, the result is
            ' an empty file.
            Dim bcSW As New StreamWriter(strFile)
            bcSW.Write(strFileCEE)
            bcSW.Flush()
            bcSW.Close()

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes the pipe-delimited record file and then an XML launcher that passes it to an external
    ''' importer. Header records come from dttAnaz and the company's anaditau data. A PP record
    ''' follows for each mapped account with a balance or a sa_mastro amount, ordered by account.
    ''' Customer and supplier accounts (sa_tipo C or F) also get an IC or IF detail record, numbered
    ''' per position through dttGen.
    ''' </summary>
    Public Overridable Function CreaFileNotagen(ByRef dttSaldi As DataTable, ByVal strFileModel As String, ByVal strFile As String, ByVal nCodTric As Integer, ByVal bArrotondaImporti As Boolean, ByVal lIdditta As Integer, ByVal strDatini As String, ByVal strDatfin As String) As Boolean
        Dim dttAnagraEuro As New DataTable, strMsgError As String = ""
        Dim nCesp As Integer = 0
        Dim strCoCeeP As String = "", strCoRicP As String = ""
        Dim drlSaldi() As DataRow = Nothing, drlCee() As DataRow = Nothing
        Dim strCoCee As String = "", strCoRic As String = ""
        Dim dttAnagra As New DataTable, decSaldo As Decimal = 0, strDes As String = ""
        Dim bPassa As Boolean = False
        Dim strNotagen As String = ""
        Dim nProgr As Integer = 0, strDes2 As String = "", strP4 As String = "", strP4Rv As String = ""
        Dim strDesAnagra As String = ""
        Dim dttGen As New DataTable
        Dim drGen() As DataRow = Nothing, strPosBase As String = "", strPosBaseRv As String = ""
        Dim strPDCName As String = "", strAzienda As String = "51"

        Try
            ' Any launcher left from a previous run is deleted first, so a failure before the end
            ' leaves no stale launcher pointing at an old file.
            If File.Exists(oApp.AscDir & "\GenesysGenerale.xml") Then
                File.Delete(oApp.AscDir & "\GenesysGenerale.xml")
            End If
            strPDCName = Path.GetFileName(strFileModelNotax).ToUpper()
            If strPDCName.StartsWith("PDC_") And strPDCName.EndsWith(".XLSX") Then
                ' The company code sits between the "PDC_" prefix and ".XLSX". For "PDC_51.XLSX"
                ' (length 11) that is Substring(4, 2) = "51". A name that does not match keeps the
                ' initial "51".
                strAzienda = strPDCName.Substring(4, strPDCName.Length - 9)
            End If
            If Me.oCldBice.GetDataNotagen(strFileModel, dttAnagraEuro, strMsgError) = False Then
                If strMsgError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strMsgError))
                Return False
            End If

            ' dttGen keeps one row per target position with the last detail number used. The first
            ' customer or supplier on a position gets 1, and each later one on the same position
            ' gets the next number.
            dttGen.Columns.Add("strCodgen", GetType(String))
            dttGen.Columns.Add("lProgrdett", GetType(Integer))
            dttGen.Clear()
            dttGen.AcceptChanges()
            '|CA|1050|(strAzienda)|
            With dttAnaz.Rows(0)
                ' CA carries the company id argument and the extracted code. The AN record, with
                ' name, address and two capital amounts, is left open and completed after the
                ' anaditau data below.
                strNotagen = "|CA|" & lIdditta & "|" & strAzienda & "|" & vbCrLf
                strNotagen += "|AN|" & NTSCStr(.Item("tb_azrags1")) & "|" & NTSCStr(.Item("tb_azindir")) & "|" & NTSCStr(.Item("tb_azcap")) & "|" & NTSCStr(.Item("tb_azcitta")) & "|" & NTSCStr(.Item("tb_azprov")) & "|" & NTSCStr(NTSCInt(.Item("tb_capdelco"))) & "|" & NTSCStr(NTSCInt(.Item("tb_capverco")))
            End With
            'cerco la REI e la CCIAA in anaditau legata a riferimenti utili 
            If Me.oCldBice.GetAnaditau(Me.strDittaCorrente, dttAnagra) = False Then Return False
            If dttAnagra.Rows.Count > 0 Then
                ' Registration numbers and dates come from the first anaditau row. Slashes are
                ' taken out of the date text, so a d/m/y date becomes a digit string.
                strNotagen += "|2|" & NTSCStr(dttAnagra.Rows(0)("au_reinum")) & "|" & Replace(NTSCStr(dttAnagra.Rows(0)("au_reidata")), "/", "") & "|" & NTSCStr(dttAnagra.Rows(0)("au_cciaanum")) & "|" & Replace(NTSCStr(dttAnagra.Rows(0)("au_cciaadata")), "/", "") & "|"
            Else
                ' Without an anaditau row, a fixed blank placeholder keeps the field count of the
                ' record unchanged.
                strNotagen += "|2|                  |       0|    |  |"
            End If
            ' The fiscal code, VAT number and period bounds close the record. The dates are
            ' re-formatted as ddMMyyyy whatever the input format, as long as NTSCDate can parse
            ' them.
            strNotagen += NTSCStr(dttAnaz.Rows(0)("tb_azcodf")) & "|" & NTSCStr(dttAnaz.Rows(0)("tb_azpiva")) & "|" & NTSCDate(strDatini).ToString("ddMMyyyy") & "|" & NTSCDate(strDatfin).ToString("ddMMyyyy") & "|2|" & vbCrLf
            dttAnagra.Clear()

            'per ogni ANALITICO (conto profondo> 0 aventi un SALDO CON SEGNO e A.E. non vuota, cerco il corrispondente in SOTCON
            drlSaldi = dttSaldi.Select("(sa_saldo <> 0 OR sa_mastro <> 0) AND not sa_dessez is null AND sa_dessez <> ''", "sa_sotcon")

            For nI As Integer = 0 To drlSaldi.Length - 1

                nCesp = NTSCInt(drlSaldi(nI)("sa_sotcon"))

                If nCodTric = -1 Then

                    Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                    If NTSCStr(dttAnagra.Rows(0)("an_kpccee")) = "" And NTSCStr(dttAnagra.Rows(0)("an_kpccee2")) = "" Then Continue For


                    strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_kpccee2"))
                    If strCoRicP = "" Then strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_kpccee"))

                    strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_kpccee"))
                    If strCoCeeP = "" Then strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_kpccee2"))

                    dttAnagra.Clear()
                Else
                    If nCodTric = -2 Then
                        Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                        If NTSCStr(dttAnagra.Rows(0)("an_rifricd")) = "" And NTSCStr(dttAnagra.Rows(0)("an_rifrica")) = "" Then Continue For

                        strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_rifrica"))
                        If strCoRicP = "" Then strCoRicP = NTSCStr(dttAnagra.Rows(0)("an_rifricd"))

                        strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_rifricd"))
                        If strCoCeeP = "" Then strCoCeeP = NTSCStr(dttAnagra.Rows(0)("an_rifrica"))

                        dttAnagra.Clear()
                    Else

                        bPassa = False
                        Me.oCldBice.ValCodiceDb(nCesp.ToString, Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                        If NTSCInt(dttAnagra.Rows(0)("an_funzion")) <> 0 Then
                            nCesp = NTSCInt(dttAnagra.Rows(0)("an_funzion"))
                            bPassa = True
                        End If
                        dttAnagra.Clear()

                        If Me.oCldBice.GetRiferimContoFunzion(Me.strDittaCorrente, nCesp, bPassa, nCodTric, IIf(dttAnaz.Rows(0)("tb_azprofes").ToString() = "S", True, False), strCoCeeP, strCoRicP) = False Then Continue For
                        If strCoCeeP = "" And strCoRicP = "" Then Continue For
                    End If
                End If

                ' Here the code is matched as the exact text, with no Val conversion, so "0012"
                ' matches only an F1 of '0012'.
                drlCee = dttAnagraEuro.Select("F1 = '" & strCoCeeP & "'")
                If drlCee.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179470136718, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' inesistente in Notagen/Notax! ")))
                    strCoCee = ""
                Else
                    strCoCee = NTSCStr(drlCee(0).Item("F1"))
                    If strCoCee = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179487578125, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' che non ha cod.piano dei conti!")))
                    End If
                    If NTSCStr(drlCee(0).Item("F4")) = "SI" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179499013671, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoCeeP & "|' di raggruppamento (non ammesso)!")))
                    End If
                    ' F2 of the primary match becomes strDes and is then handed to ValCodiceDb in
                    ' the description position, the same slot through which the validation methods
                    ' receive descriptions. strDes2 is filled from the secondary match in the same
                    ' way.
                    strDes = NTSCStr(drlCee(0).Item("F2"))
                    Me.oCldBice.ValCodiceDb(nCesp.ToString, strDittaCorrente, "ANAGRA", "N", strDes, Nothing)
                End If

                drlCee = dttAnagraEuro.Select("F1 = '" & strCoRicP & "'")
                If drlCee.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179525253906, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' inesistente in Notagen/Notax! ")))
                    strCoRic = ""
                Else
                    strCoRic = NTSCStr(drlCee(0).Item("F1"))
                    If strCoRic = "" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179542695312, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' che non ha cod.piano dei conti!")))
                    End If
                    If NTSCStr(drlCee(0).Item("F4")) = "SI" Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 129321179556210937, "Attenzione ! Il conto |" & nCesp.ToString & "| punta ad un codice '|" & strCoRicP & "|' di raggruppamento (non ammesso)!")))
                    End If
                    strDes2 = NTSCStr(drlCee(0).Item("F2"))
                    Me.oCldBice.ValCodiceDb(nCesp.ToString, strDittaCorrente, "ANAGRA", "N", strDes2, Nothing)
                End If

                If Not (strCoCee = "" Or strCoRic = "") Then
                    decSaldo = NTSCDec(drlSaldi(nI)("sa_saldo"))
                    ' The amount written is the balance minus sa_mastro. For example, a balance of
                    ' 500 with a mastro amount of 200 gives 300, while the record's first amount
                    ' column still shows 200.00.
                    If NTSCDec(drlSaldi(nI)("sa_mastro")) <> 0 Then
                        decSaldo = decSaldo - NTSCDec(drlSaldi(nI)("sa_mastro"))
                    End If
                    strDes = strDes.Replace("'", " ")
                    ' Codes are padded with zeros or cut to exactly 8 characters. "1234" becomes
                    ' "00001234", and Mid then builds the position "00.00.001.00234".
                    strCoCee = strCoCee.PadLeft(8, "0"c).Substring(0, 8)
                    strCoRic = strCoRic.PadLeft(8, "0"c).Substring(0, 8)
                    ' A "*" in the sixth character changes the fourth group's prefix to ".**". For
                    ' example, "12345*78" gives "00.12.345.***78".
                    If Mid(strCoCee, 6, 1) = "*" Then
                        strP4 = ".**"
                    Else
                        strP4 = ".00"
                    End If
                    If Mid(strCoRic, 6, 1) = "*" Then
                        strP4Rv = ".**"
                    Else
                        strP4Rv = ".00"
                    End If
                    strPosBase = "00." & Mid(strCoCee, 1, 2) & "." & Mid(strCoCee, 3, 3) & strP4 & Mid(strCoCee, 6, 3)
                    strPosBaseRv = "00." & Mid(strCoRic, 1, 2) & "." & Mid(strCoRic, 3, 3) & strP4Rv & Mid(strCoRic, 6, 3)

                    ' The sign chooses the target. A negative amount uses the secondary position
                    ' and description, with the absolute value in the third amount column. A zero
                    ' or positive amount uses the primary ones and the second column. The amount
                    ' format has no separator replacement, so decimals follow the current culture.
                    If decSaldo < 0 Then
                        strNotagen += "|PP|" & strPosBaseRv & "|" & NTSCStr(drlSaldi(nI)("sa_sotcon")) & "|" & strDes2.PadRight(30).Substring(0, 30) & "|" & NTSCDec(drlSaldi(nI)("sa_mastro")).ToString("#############0.00") & "|" & (0).ToString("#############0.00") & "|" & Math.Abs(decSaldo).ToString("#############0.00") & "|51|" & vbCrLf
                        ' strPDCName is reused here to hold the chosen position, which keys the
                        ' detail numbering below.
                        strPDCName = strPosBaseRv
                    Else
                        strNotagen += "|PP|" & strPosBase & "|" & NTSCStr(drlSaldi(nI)("sa_sotcon")) & "|" & strDes.PadRight(30).Substring(0, 30) & "|" & NTSCDec(drlSaldi(nI)("sa_mastro")).ToString("#############0.00") & "|" & Math.Abs(decSaldo).ToString("#############0.00") & "|" & (0).ToString("#############0.00") & "|51|" & vbCrLf
                        strPDCName = strPosBase
                    End If
                    If drlSaldi(nI)("sa_tipo").ToString() = "C" Or drlSaldi(nI)("sa_tipo").ToString() = "F" Then
                        ' CStrSQL is applied to the position to form the comparison value in the
                        ' DataTable filter.
                        drGen = dttGen.Select("strCodgen = " & CStrSQL(strPDCName))
                        If drGen.Length = 0 Then
                            nProgr = 1
                            dttGen.Rows.Add(strPDCName, 1)
                        Else
                            nProgr = NTSCInt(drGen(0).Item("lProgrdett"))
                            nProgr += 1
                            drGen(0).Item("lProgrdett") = nProgr
                        End If
                        Me.oCldBice.ValCodiceDb(NTSCInt(drlSaldi(nI)("sa_sotcon")).ToString(), Me.strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                        strDesAnagra = NTSCStr(dttAnagra.Rows(0)("an_descr1")) & " " & NTSCStr(dttAnagra.Rows(0)("an_descr2"))
                        ' The detail record carries IC or IF, the position, a six-digit number
                        ' such as 000002, the account's two descriptions cut to 60 characters, " -
                        ' ", the city cut to 28 characters, and the full sa_saldo rather than the
                        ' mastro-reduced amount.
                        strNotagen += "|" & IIf(drlSaldi(nI)("sa_tipo").ToString() = "C", "IC", "IF").ToString() & "|51|" & strPDCName & "|" & nProgr.ToString("000000") & "|" & strDesAnagra.PadRight(60).Substring(0, 60) & " - " & NTSCStr(dttAnagra.Rows(0)("an_citta")).PadRight(28).Substring(0, 28) & "|" & NTSCDec(drlSaldi(nI)("sa_saldo")).ToString("#############0.00") & "|" & vbCrLf
                        dttAnagra.Clear()
                    End If
                End If

            Next

            ' StreamWriter(path) replaces any existing file, and the record file is complete
            ' before the launcher is written.
            Dim bcSW As New StreamWriter(strFile)
            bcSW.Write(strNotagen)
            bcSW.Flush()
            bcSW.Close()

            'Codice per avviare l'inserimento automatico
            'apro il notax inserendolo in 'it'
            bcSW = New StreamWriter(oApp.AscDir & "\GenesysGenerale.xml")
            bcSW.WriteLine("<NomeApplicativo>NOTAX</NomeApplicativo>")
            bcSW.WriteLine("<Titolo>NotaX</Titolo>")
            bcSW.WriteLine("<Parametri>-it " & strFile & "</Parametri>")
            bcSW.Flush()
            bcSW.Close()
            If Not CLN__STD.IsBis And Not CLN__STD.IsBis And Not oApp.Batch Then
                ' The event asks the receiver to start the launcher executable from NetDir with
                ' the XML path as its file argument. Under IsBis or batch mode the files are
                ' written but nothing is launched.
                Me.ThrowRemoteEvent(New NTSEventArgs("CALL_PROCESSSTART", oApp.NetDir & "\GenesysGenerale.exe|file=""" & oApp.AscDir & "\GenesysGenerale.xml"""))
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Forwards events from the CLE__EXCE object, copying only the type and the message into a new
    ''' argument object. A reply the receiver sets on that new object, such as RetValue, is not
    ''' copied back into e.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Me.ThrowRemoteEvent(New NTSEventArgs(e.TipoEvento, e.Message))

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Sub
    'Crea Foglio Excel (DA TEMPORANEA SALDI
    Public Overridable Function ExportExcel(ByRef dttSaldi As DataTable, ByVal strFile As String, ByVal nColonna As Integer, ByVal strDatfin As String, ByVal bArrotondaImporti As Boolean) As Boolean
        ' Fills the spreadsheet copied by Elabora. It opens the file with CLE__CALC or CLE__EXCE,
        ' lets the chosen object prepare the target column, and learns from it whether memorandum
        ' accounts apply. It then writes balances summed by section reference in four groups: A,
        ' B, D (only when bContiOr is True) and C. The same two-way branch repeats at every step
        ' because only one of oOffice and oExcel is ever created.
        Dim oExcel As CLE__EXCE = Nothing, oOffice As CLE__CALC = Nothing
        Dim oGroupby As New CLEGROUPBY, dttAppo As New DataTable
        Dim drlSaldi As DataRow() = Nothing, nI As Integer = 0
        Dim strError As String = "", bContiOr As Boolean = False

        Try

            If bLibreOffice Then
                oOffice = New CLE__CALC
                Call oOffice.Init2(Me.oApp, Me.oCldBice)
                oOffice.strDittaCorrente = Me.strDittaCorrente
            Else
                oExcel = New CLE__EXCE
                Call oExcel.Init2(Me.oApp, Me.oCldBice)
                oExcel.strDittaCorrente = Me.strDittaCorrente
                ' Only the CLE__EXCE path relays the spreadsheet object's events. Events from
                ' CLE__CALC are not subscribed here.
                AddHandler oExcel.RemoteEvent, AddressOf Me.GestisciEventiEntity
            End If

            If bLibreOffice Then
                ' The inner handler covers only opening the file. Any exception there is reported
                ' as the office suite not being installed, with the original message added.
                Try
                    If oOffice.ApriCalc(strFile) = False Then Return False
                Catch ex As Exception
                    Me.ThrowRemoteEvent(New NTSEventArgs("", Me.oApp.Tr(Me, 130459377639064795, "Attenzione!" & vbCrLf & "OpenOffice/LibreOffice non installato." & vbCrLf & "Impossibile continuare." & vbCrLf & vbCrLf & ex.Message)))
                    Return False
                End Try
            Else
                If oExcel.ApriExcel(strFile) = False Then Return False
            End If

            If bLibreOffice Then
                If oOffice.PreparaFile(nColonna, strDatfin, Me.nMaxExcelRow, bResetColonne) = False Then Return False
                bContiOr = oOffice.bContiOr
            Else
                If oExcel.PreparaFile(nColonna, strDatfin, Me.nMaxExcelRow, bResetColonne) = False Then Return False
                bContiOr = oExcel.bContiOr
            End If

            'ATTIVITA'
            'Aggrego per sezione
            Call oGroupby.NTSGroupBy(dttSaldi, dttAppo, "sa_dessez, Sum(sa_saldo)", "substring(sa_dessez, 1, 1) = 'A'", "sa_dessez")

            'Ordino per sezione
            drlSaldi = dttAppo.Select("", "sa_dessez")

            For nI = 0 To drlSaldi.Length - 1
                If bLibreOffice Then
                    oOffice.InserisciSaldo("ATTIVITA'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                Else
                    oExcel.InserisciSaldo("ATTIVITA'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                End If
                ' strError is read after every InserisciSaldo call, and any non-empty text is
                ' raised as an event without stopping the loop.
                If strError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strError))
            Next

            dttAppo.Clear()

            'PASSIVITA'
            'Aggrego per sezione
            Call oGroupby.NTSGroupBy(dttSaldi, dttAppo, "sa_dessez, Sum(sa_saldo)", "substring(sa_dessez, 1, 1) = 'B'", "sa_dessez")

            'Ordino per sezione
            drlSaldi = dttAppo.Select("", "sa_dessez")

            For nI = 0 To drlSaldi.Length - 1
                If bLibreOffice Then
                    oOffice.InserisciSaldo("PASSIVITA'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                Else
                    oExcel.InserisciSaldo("PASSIVITA'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                End If
                If strError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strError))
            Next

            dttAppo.Clear()

            'CONTO D'ORDINE (solo se bilancio CEE)
            If bContiOr Then
                'Aggrego per sezione
                Call oGroupby.NTSGroupBy(dttSaldi, dttAppo, "sa_dessez, Sum(sa_saldo)", "substring(sa_dessez, 1, 1) = 'D'", "sa_dessez")

                'Ordino per sezione
                drlSaldi = dttAppo.Select("", "sa_dessez")

                For nI = 0 To drlSaldi.Length - 1
                    If bLibreOffice Then
                        oOffice.InserisciSaldo("CONTO D'ORDINE'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                    Else
                        oExcel.InserisciSaldo("CONTO D'ORDINE'", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                    End If
                    If strError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strError))
                Next

                dttAppo.Clear()
            End If

            'CONTO ECONOMICO
            'Aggrego per sezione
            Call oGroupby.NTSGroupBy(dttSaldi, dttAppo, "sa_dessez, Sum(sa_saldo)", "substring(sa_dessez, 1, 1) = 'C'", "sa_dessez")

            'Ordino per sezione
            drlSaldi = dttAppo.Select("", "sa_dessez")

            For nI = 0 To drlSaldi.Length - 1
                If bLibreOffice Then
                    oOffice.InserisciSaldo("CONTO ECONOMICO", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                Else
                    oExcel.InserisciSaldo("CONTO ECONOMICO", NTSCStr(drlSaldi(nI)("sa_dessez")), NTSCDec(drlSaldi(nI)("sa_saldo")), bArrotondaImporti, strError)
                End If
                If strError <> "" Then Me.ThrowRemoteEvent(New NTSEventArgs("", strError))
            Next
            dttAppo.Clear()


            'Qui posso stampare
            If CLN__STD.IsBis Then

                If bLibreOffice Then
                    Call oOffice.ChiudiCalc()
                Else
                    Call oExcel.ChiudiExcel()
                End If

                Me.ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", Me.oApp.Tr(Me, 130282950689820024, "File '|" & strFile & "|' generato correttamente.")))
            Else
                If bLibreOffice = False Then
                    Call oExcel.VisualizzaExcel()
                Else
                    Call oOffice.ChiudiCalc()
                    Call System.Diagnostics.Process.Start(strFile)
                End If
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        Finally
            ' CLE__EXCE can switch the thread culture when it runs an English Excel. Restoring
            ' oCinfo in Finally puts the culture back whether the export succeeded, returned early
            ' or failed.
            If bLibreOffice = False Then
                If Not oExcel Is Nothing Then
                    If oExcel.bExcelInglese = True Then System.Threading.Thread.CurrentThread.CurrentCulture = oExcel.oCinfo
                End If
            End If
        End Try
    End Function
    'Restituisce il percorso della cartella dati di NotaX memorizzata in GNSD.INI
    'Se il parametro bModel e passato come True si ottiene il percorso dei modelli di importazione
    'altrimenti il percorso della cartella di lavoro.
    Public Overridable Function GetNotaxDir(ByVal bModel As Boolean) As String
        ' Returns the folder named by key PercorsoDati in the INI file, or "" when the key is
        ' missing. With bModel True, the last 7 characters are replaced by "Modelli", so
        ' "C:\App\WorkDir" becomes "C:\App\Modelli". With bModel False, "\ImportBus" is appended
        ' and the folder is created if needed. If an exception is reported as an event, the value
        ' held at that moment is returned.
        GetNotaxDir = ""
        Dim nReturned As Integer
        Dim strSection As String
        Dim strKey As String
        Dim strDefault As String
        Dim strFileName As String
        Dim sb As StringBuilder
        Dim nSize As Integer
        Try
            ' The buffer and the size passed to the API must agree, here 255 characters, or a
            ' longer value would be cut.
            sb = New StringBuilder(255)
            nSize = 255
            strSection = "NotaX"
            strKey = "PercorsoDati"
            strDefault = ""
            ' A bare file name makes the API look in the Windows directory, not the current
            ' folder.
            strFileName = "gnsd.ini"
            nReturned = GetPrivateProfileString(strSection, strKey, strDefault, sb, nSize, strFileName)
            If nReturned = 0 Then Return ""
            GetNotaxDir = sb.ToString
            If GetNotaxDir <> "" Then
                If bModel Then
                    ' A stored path shorter than 7 characters makes Substring throw, which the
                    ' Catch below handles.
                    GetNotaxDir = GetNotaxDir.Substring(0, GetNotaxDir.Length - 7) & "Modelli"
                Else
                    GetNotaxDir = GetNotaxDir & "\ImportBus"
                    If Not Directory.Exists(GetNotaxDir) Then Directory.CreateDirectory(GetNotaxDir)
                End If
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , Me.oApp.InfoError))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , Me.oApp.InfoError)))
            End If
        End Try
    End Function
End Class
