' Holds the application-wide session context for desktop, web and batch runs: directories,
' database and licence descriptors, decimal formats, input mode and UI flags. Startup code fills
' it through InitVarGlobali, InitParametri, InitDBAzienda, SetNumeroDecimali, InitActKey and
' InitModuliAziendaDitta, and other code then reads it back through properties. CanExecute reads a
' program's module bitmasks by reflection and compares them with the company masks held by the
' ActKey object. Each MsgBox* and InputBoxNew method first sets StopRunMacro and then routes by
' mode: batch runs log, web apps use the polling exchange in MyMsgBox, Bis runs call oBusIS
' late-bound, and desktop runs show MessageBox or MsgBoxNew. TransMsg, Tr and TraduciControlli
' translate text from files under ServerDir\Script\ unless the user is on the Italian default.
' MakeScript turns an XML script into an INT__SCRIPT object, either by loading a named DLL from
' NetDir or by compiling the embedded VB code in memory.
Option Strict Off
Option Explicit On 
Imports System.Reflection
Imports System.IO
Imports System.CodeDom.Compiler
Imports System.Text
Imports System.Web
Imports System.Xml
Imports System.Windows.Forms

''' <summary>
''' Marked Serializable, so every field not tagged NonSerialized is part of a serialized instance.
''' That includes the DataSets, the StringBuilders and the Object-typed oMenu and oBusIS, which must
''' therefore hold serializable values when an instance is serialized. fCPU is excluded because a
''' StreamWriter wraps an open stream.
''' </summary>
<Serializable(), Security.Permissions.SecurityPermission(Security.Permissions.SecurityAction.Demand, Flags:=Security.Permissions.SecurityPermissionFlag.AllFlags), Security.Permissions.PermissionSet(Security.Permissions.SecurityAction.Deny)> Public Class CLE__APP
#Region " Classe Database "
    Enum DBTIPO
        DBAZI
        DBPRC
    End Enum
#End Region

#Region " Proprietà "
    ''' <summary>
    ''' Base directory set by InitVarGlobali; ErrorLogFile builds both of its log file names under
    ''' it.
    ''' </summary>
    Private strDir As String
    ''' <summary>
    ''' Not passed in by callers: InitVarGlobali derives it from RptDir. Translation files are
    ''' looked up under its Script subfolder by TransMsg, Tr and TraduciControlli.
    ''' </summary>
    Private strServerDir As String
    ''' <summary>
    ''' The default is replaced by BusNetDir in InitVarGlobali. MakeScript loads script DLLs from
    ''' this folder and resolves most compile references against it.
    ''' </summary>
    Private strNetDir As String = "c:\biz\test"
    ''' <summary>
    ''' Set by InitVarGlobali and then overwritten by InitParametri's ProfiloPred, so the later of
    ''' the two calls decides the value of Profilo.
    ''' </summary>
    Private strProfilo As String = "Business"
    ''' <summary>
    ''' Used as the caption of every desktop dialog and returned by MSGTTL.
    ''' </summary>
    Private strNomeProcedura As String = "Bus.Net"
    Private strServerName As String = ""
    Private strDesktopDir As String = ""
    Private strRptDir As String = ""
    Private strOfficeDir As String = ""
    'dbAp
    Private strPrcExt As String = ""
    Private strPrcDir As String = ""
    Private strPrcPrefix As String = ""
    Private strPrcDataType As String = ""
    'dbCmb
    Private strCmbExt As String = ""
    Private strCmbDir As String = ""
    Private strInstallType As String = "Full"
    Private strCmbDataType As String = ""
    Private strCmbPrefix As String = ""
    Private strCmbAdoProvider As String = ""
    Private strCmbConnect As String = ""
    Private strCmbRdsServerName As String = ""
    Private strPrcAdoProvider As String = ""
    Private strPrcConnect As String = ""
    Private strPrcRdsServerName As String = ""
    Private bIntegratedSec As Boolean = False
    ''' <summary>
    ''' MakeScript writes Script_Error.LOG into this folder whenever script loading fails.
    ''' </summary>
    Private strAscDir As String = "" '5.1.5
    ''' <summary>
    ''' Built from RptDir in InitVarGlobali rather than copied from a parameter.
    ''' </summary>
    Private strImgDir As String = "" '5.3.9
    Private strErrorLogFile As String = ""

    'Gestione Valuta
    Private strValuta As String = "EUR"
    ''' <summary>
    ''' The formats and decimal counts below keep these defaults until SetNumeroDecimali runs. That
    ''' method rebuilds only the quantity and price formats, so strFormatTempi keeps its initial
    ''' value.
    ''' </summary>
    Private strFormatPrezziunitari As String = "#,##0.00"
    Private nDecPrezziunitari As Integer = 2
    Private strFormatPrezziValuta As String = "#,##0.00"
    Private nDecPrezziValuta As Integer = 2
    Private strFormatQta As String = "#,##0.000"
    Private strFormatTempi As String = "#,##0.0000"
    Private nDecQuant As Integer = 3
    Private nDecSuTempiDb As Integer = 4
    Private bNdecDaTabvalu As Boolean = True

    ''' <summary>
    ''' When True, desktop dialogs use the standard Windows Forms MessageBox instead of MsgBoxNew.
    ''' Web, Bis and batch runs ignore it.
    ''' </summary>
    Public bMsgboxMicrosoft As Boolean = False
    ''' <summary>
    ''' Raised to True by every MsgBox* and InputBoxNew call; nothing in this class sets it back to
    ''' False.
    ''' </summary>
    Public StopRunMacro As Boolean = False

    'CLOUD-BOX 
    Public bWriteQueryInLogFile As Boolean = False
    Public strQueryLogFile As New System.Text.StringBuilder
    Public strQueryLogFilePrc As New System.Text.StringBuilder

    Public DisableAltF2AltF3 As Boolean = False
    ''' <summary>
    ''' When True, TransMsg and Tr use CLN__STD.TraduciMessaggio, and TraduciControlli does nothing.
    ''' </summary>
    Public bTrMsgOld As Boolean = False

    Public ScriviActlogD As Boolean = False
    Public ScriviActlogE As Boolean = False


    'WEB 3.8
    Public DisableGRIAGG As Boolean = False
    Public WebSessionID As String = ""
    ''' <summary>
    ''' Public, so a caller can preset the id; WebIDMsg fills it only while it is still empty.
    ''' </summary>
    Public strWebIDMsg As String = "" 'N.9.6 - GESTIONE MESSAGGI IN WEB APP
    Public ReadOnly Property WebIDMsg() As String
        Get
            ' Fetched once from MsgBoxResp.GetClientID and then cached, so every later MyMsgBox
            ' call from this instance posts and polls under the same id.
            If strWebIDMsg = "" Then strWebIDMsg = MsgBoxResp.GetClientID.ToString
            Return strWebIDMsg
        End Get
    End Property
    Public DBKeepAlive As Boolean = False

    'DataSet Shared
    Public DSShared As New DataSet
    Public DSTableDefaultValue As New DataSet
    Public DTTNvarchar As New DataTable
    ''' <summary>
    ''' Saved and cleared by the first DBInAgg call and restored by the second one.
    ''' </summary>
    Public bDSShared As Boolean = False
    Public strDSShared As String = ""
    Public dtDSSharedDate As DateTime

    'Verifica se sono in AGGIORNAMENTO()
    Private bDSInAgg, bDSInAgg1 As Boolean

    ''' <summary>
    ''' Toggles a suspension of DataSet sharing. The first call saves bDSShared and turns it off;
    ''' the next call restores the saved value. Calls must come in enter/leave pairs: a second enter
    ''' without a leave acts as the leave and restores sharing early.
    ''' </summary>
    Public Sub DBInAgg()
        If Not bDSInAgg Then
            ' Saving before clearing lets the matching second call put back whatever sharing state
            ' was in force, True or False.
            bDSInAgg1 = bDSShared
            bDSShared = False
            bDSInAgg = True
        Else
            bDSShared = bDSInAgg1
            bDSInAgg = False
        End If
    End Sub

    'InputMode
    Public bTouchScreen As Boolean = False
    ''' <summary>
    ''' bTouchScreen above, this flag, bControlGestVirtualKey and strInputMode are written together
    ''' by the InputMode setter. Assigning one of them directly leaves it out of step with what
    ''' InputMode reports.
    ''' </summary>
    Public bBigChar As Boolean = False
    Public bControlGestVirtualKey As Boolean = False
    Public strInputMode As String = "STD"
    ''' <summary>
    ''' Scale factor exposed through BigCharResizeFactor; it starts at 1 and is never validated.
    ''' </summary>
    Dim dBigCharResizeFactor As Decimal = 1
    Public NTSClipboard As String = "" 'INPUTMODE=BIGCHAR2

    Public bGPVDisconnesso As Boolean = False
    Public bSuonoMsgBox As Boolean = False
    ''' <summary>
    ''' Starts as Nothing and is not opened or closed anywhere in this class.
    ''' </summary>
    <NonSerialized()> Public fCPU As StreamWriter = Nothing
    ''' <summary>
    ''' Filled by InitParametri and read back through AvvioProgramma.
    ''' </summary>
    Public strProgrammaAvvio As String = ""


#End Region

#Region " Variabili "
    Private bRestrict As Boolean = False
    Private strParamPerProgrammaAvvio As String = "" '5.2.3
    ''' <summary>
    ''' When True, every dialog helper writes to the log instead of showing UI and returns a default
    ''' result, and ErrorLogFile switches to a per-process file name.
    ''' </summary>
    Private bBatch As Boolean = False
    Public StartUpParams As String = ""

    Public strBatchFile As String = "" 'Elab 5.1.21 - Conversioni

    Public oMenu As Object = Nothing
    ''' <summary>
    ''' Declared as Object, so the oBusIS.MsgBox* and InputBoxNew calls below are late-bound, which
    ''' Option Strict Off permits. It must be set before any dialog helper runs while CLN__STD.IsBis
    ''' is True.
    ''' </summary>
    Public oBusIS As Object = Nothing
#End Region

#Region " Variabili di gestione "
    'Classi di dati da CLD
    Private oActkey As New CLE__ACTK
    ''' <summary>
    ''' These descriptor objects are created with the instance and never replaced. ActKey, User, Db,
    ''' DbAp and DbCmb return these same references, so a change made through any of them is seen by
    ''' every caller.
    ''' </summary>
    Private oUser As New CLE__USER
    Private oDb As New CLE__DB
    Private oDbAp As New CLE__DBAP
    Private oDbCmb As New CLE__DBCMB
    Public oGvar As New CLE__GVAR
#End Region

#Region " Variabili nuove WEBAPP 3.5.12 "
    Public SO_TYPE As String = "WIN"          ' tipo del SO (WIN, IOS, droidphone,...) N.8.5
    Public SO_TYPE2 As String = ""            ' sotto tipo (Web, Asp, Terminal, ...)
    Public SO_TYPEVERSION As String = ""
    Public SO_IS_SMARTPHONE As Boolean = False ' [N.8.5] 
    Public SO_NAME As String = " "            ' nome del SO (Android 1, iOs 10, ...)
    Public SO_VERSION As String = ""          ' versione del SO (10, 1.0, ...) 
    Public SO_IP As String = ""               ' Server IP
    Public SO_DPI As Integer = 96             ' DPI (Dot Per Inch) (ANDROID : 120 LDPI, 160 MDPI, 240 HDPI, 320 XHDPI, 480 XXHDPI)
    Public SO_SCREENWIDTH As Integer = 0      ' pixel
    Public SO_SCREENHEIGHT As Integer = 0     ' pixel
    Public SO_PRINTERS As String = ""         ' elenco stampanti 
    ' Business Server (BISTWO)
    Public SBS_VERSION As String = ""         ' sbs version
    Public SBS_IP As String = ""              ' sbs ip
    Public SBS_PORTA As Integer = 0           ' sbs port (0 = default)
    Public SBS_SESSION_ID As Integer = 0      ' sbs session id (Utente)
    Public SBS_WEBDIR As String = ""          ' sbs web directory (___fo/web)
    Public IS_BarcodeRead As String = ""      ' Info di stringa codice a barre in input da remoto              
#End Region

#Region " Variabili di STYLE "
    Public StyleRgbReadOnly As String = ""
    Public StyleRgbRichiesto As String = ""
    Public StyleRgbCampoCorrente As String = ""
    Public StyleRgbRigaCorrente As String = "72,107,171"     'N.9.4.37
    Public StyleVisButtonZoom As String = "-1"
    Public styleVisAutocomplete As Integer = 0
    Public StyleVisComboList As String = "-1"    'N.9.4.36
    Public Style As String = "" 'N.9 - STYLE NTS
    Public StyleAutocompleteRecent As String = "N"    'N.9 - Cancello gli oggetti recenti visitati
#End Region

#Region " Propieta READONLY "
    ''' <summary>
    ''' Constant 21, which BUSNET_VERSIONDB also returns.
    ''' </summary>
    Public ReadOnly Property BUSNET_VERSION() As Integer 'VB5: da 11 a 21 ; da 5.1.5 --> 12 #N.5.0#
        Get
            Return 21 'Massima versione Autorizzata
        End Get
    End Property
    Public ReadOnly Property BUSNET_VERSIONDB() As Integer
        Get
            Return BUSNET_VERSION
        End Get

    End Property
    Public ReadOnly Property BUSNET_SERVICERELEASE() As String
        Get
            'SVILUPPO : 3.6.ProvSr
            'MILESTONE: 3.6.MLSTNSr
            Return "Sr4"
        End Get
    End Property
#End Region

#Region " Costruttore e Distruttore di la classe "
    ''' <summary>
    ''' Does nothing beyond the field initializers. Directory, database and licence data become
    ''' meaningful only after the Init* methods have run.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

#Region " Verifica se lanciare il programma "
    ''' <summary>
    ''' Reads six Integer module masks from obj by reflection and returns them through the ByRef
    ''' arguments; strError explains any refusal. It returns False when a mask property is declared
    ''' outside the framework classes, when reading or converting a mask fails, or when none of the
    ''' masks shares a set bit with the matching company mask in oActkey. Otherwise it returns True.
    ''' The company masks are read from oActkey as they currently stand, so they must be loaded
    ''' before this is called.
    ''' </summary>
    Public Function CanExecute(ByVal obj As Object, ByVal strPrgName As String, ByRef strError As String, _
                                Optional ByRef lModuli As Integer = 0 _
                                , Optional ByRef lModuliExt As Integer = 0 _
                                , Optional ByRef lModuliSup As Integer = 0 _
                                , Optional ByRef lModuliSupExt As Integer = 0 _
                                , Optional ByRef lModuliPtn As Integer = 0 _
                                , Optional ByRef lModuliPtnExt As Integer = 0 _
                                ) As Boolean

        'property moduli
        Dim prm As Type = obj.GetType()
        ' GetProperty with an Integer return type matches only Integer-typed properties, so a
        ' Moduli declared with another type counts as absent.
        Dim p As PropertyInfo = prm.GetProperty("Moduli", GetType(Integer))
        Dim pExt As PropertyInfo = prm.GetProperty("ModuliExt", GetType(Integer))
        Dim pSup As PropertyInfo = prm.GetProperty("ModuliSup", GetType(Integer))
        Dim pSupExt As PropertyInfo = prm.GetProperty("ModuliSupExt", GetType(Integer))

        'property moduli patentino
        Dim pPtn As PropertyInfo = prm.GetProperty("ModuliPtn", GetType(Integer))
        Dim pPtnExt As PropertyInfo = prm.GetProperty("ModuliPtnExt", GetType(Integer))

        ' An empty program name is replaced by the type's full name, and that name is embedded in
        ' every refusal message.
        If strPrgName = "" Then strPrgName = prm.ToString

        strError = ""
        ' A type without an Integer Moduli property skips every check and is allowed to run.
        If Not p Is Nothing Then

            ' Every module property must be declared by a framework class: a full name starting
            ' with SytaVan.FRM, SytaVan.CLE or SytaVan.CLD (any case), or exactly
            ' SytaVan.fmGriFind. If a child redeclares or overrides one, DeclaringType becomes the
            ' child and the program is refused.
            If Not (ControlloClasseEreditata(p.DeclaringType.FullName) AndAlso _
                ControlloClasseEreditata(pExt.DeclaringType.FullName) AndAlso _
                ControlloClasseEreditata(pSup.DeclaringType.FullName) AndAlso _
                ControlloClasseEreditata(pSupExt.DeclaringType.FullName) AndAlso _
                ControlloClasseEreditata(pPtn.DeclaringType.FullName) AndAlso _
                ControlloClasseEreditata(pPtnExt.DeclaringType.FullName)) Then

                strError = TransMsg("BN__CHILD", 130147705396093750, "Nel child '|" & strPrgName & "|' una delle proprietà 'Moduli', 'ModuliExt', ecc... è stata ereditata." & vbCrLf & _
                                                      "Per nessun motivo è possibile ereditare tali proprietà." & vbCrLf & _
                                                      "Il programma verrà chiuso.")
                Return False
            End If

            ' Each value goes through CInt. A getter that throws, or a value that cannot be
            ' converted, ends in the "not declared" message and a False result.
            Try
                lModuli = CInt(p.GetValue(obj, Nothing))
                lModuliExt = CInt(pExt.GetValue(obj, Nothing))

                lModuliSup = CInt(pSup.GetValue(obj, Nothing))
                lModuliSupExt = CInt(pSupExt.GetValue(obj, Nothing))
                lModuliPtn = CInt(pPtn.GetValue(obj, Nothing))
                lModuliPtnExt = CInt(pPtnExt.GetValue(obj, Nothing))

            Catch ex As Exception
                strError = TransMsg("BN__CHILD", 127947705396093750, "Nel child '|" & strPrgName & "|' le property 'Moduli' e 'ModuliExt' non sono state dichiarate. Il child verrà chiuso.")
                Return False
            End Try

            ' If any one of the six masks equals &H3FFFFFFF, the purchase test below is skipped.
            ' Otherwise a single shared bit in any pair is enough: lModuli = 4 with ModuliAzienda
            ' = 6 gives 4 And 6 = 4, which is nonzero, so the program runs even if all the other
            ' pairs give 0. The program is refused only when all six ANDs are 0.
            If Not (lModuli = &H3FFFFFFF OrElse lModuliExt = &H3FFFFFFF OrElse lModuliSup = &H3FFFFFFF OrElse lModuliSupExt = &H3FFFFFFF OrElse lModuliPtn = &H3FFFFFFF OrElse lModuliPtnExt = &H3FFFFFFF) Then
                'Verifica se il programma è eseguibile
                If Not ((oActkey.ModuliAzienda And lModuli) <> 0 OrElse (oActkey.ModuliExtAzienda And lModuliExt) <> 0 _
                        OrElse (oActkey.ModuliSupAzienda And lModuliSup) <> 0 OrElse (oActkey.ModuliSupExtAzienda And lModuliSupExt) <> 0 _
                        OrElse (oActkey.ModuliPtnAzienda And lModuliPtn) <> 0 OrElse (oActkey.ModuliPtnExtAzienda And lModuliPtnExt) <> 0) Then
                    strError = TransMsg("BN__CHILD", 127947720494218750, "Il programma '|" & strPrgName & "|' non è eseguibile in quanto non fa parte di almeno uno dei moduli acquistati")
                    Return False
                End If
            End If

        End If
        ' Also reached when Moduli is absent; in that case strError is empty and the ByRef masks
        ' are left as the caller passed them.
        Return True
    End Function

    'Unifica controllo inserito
    Private Function ControlloClasseEreditata(ByVal strNomeClasse As String) As Boolean
        If strNomeClasse.StartsWith("SytaVan.FRM", StringComparison.CurrentCultureIgnoreCase) OrElse _
            strNomeClasse.StartsWith("SytaVan.CLE", StringComparison.CurrentCultureIgnoreCase) OrElse _
            strNomeClasse.StartsWith("SytaVan.CLD", StringComparison.CurrentCultureIgnoreCase) OrElse _
            strNomeClasse = "SytaVan.fmGriFind" Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region " Imposta il Valore della Valuta "
    ''' <summary>
    ''' Defaults to "EUR" and accepts any text without validation.
    ''' </summary>
    Public Property ValutaCorrente() As String
        Get
            Return strValuta
        End Get
        Set(ByVal Value As String)
            strValuta = Value
        End Set
    End Property
#End Region

#Region " InputMode "
    ' 2.2.4 - Nuovi modi di Interazione e Proprietà InputMode
    Public Property InputMode() As String
        Set(ByVal Value As String)
            ' The value is upper-cased, so "ipad" and "IPAD" both select the iPad mode; a Nothing
            ' value would throw here. IPAD turns on touch, big characters and virtual-key
            ' handling. BIGCHAR and BIGCHAR2 set identical flags and differ only in the stored
            ' name. TOUCHBIGCHAR sets touch and big characters, and TOUCH sets touch only. Any
            ' other text clears all three flags and stores "STD", which the getter then returns.
            Select Case Value.ToUpper
                Case "IPAD"
                    bTouchScreen = True
                    bBigChar = True
                    bControlGestVirtualKey = True
                    strInputMode = "IPAD"
                Case "BIGCHAR"
                    bTouchScreen = False
                    bBigChar = True
                    bControlGestVirtualKey = False
                    strInputMode = "BIGCHAR"
                Case "BIGCHAR2"
                    bTouchScreen = False
                    bBigChar = True
                    bControlGestVirtualKey = False
                    strInputMode = "BIGCHAR2"
                Case "TOUCHBIGCHAR"
                    bTouchScreen = True
                    bBigChar = True
                    bControlGestVirtualKey = False
                    strInputMode = "TOUCHBIGCHAR"
                Case "TOUCH"
                    bTouchScreen = True
                    bBigChar = False
                    bControlGestVirtualKey = False
                    strInputMode = "TOUCH"
                Case Else
                    bTouchScreen = False
                    bBigChar = False
                    bControlGestVirtualKey = False
                    strInputMode = "STD"
            End Select
        End Set
        Get
            Return strInputMode
        End Get
    End Property
    Public Property BigCharResizeFactor() As Decimal
        Set(ByVal Value As Decimal)
            dBigCharResizeFactor = Value
        End Set
        Get
            Return dBigCharResizeFactor
        End Get
    End Property

#End Region

#Region " InitVarGlobali "
    ''' <summary>
    ''' Copies directories, database descriptors and security options into the private fields,
    ''' derives ServerDir and ImgDir from RptDir, and passes the connection data to the procedure
    ''' and combined database objects. It must run before anything reads ServerDir, because
    ''' translation and script paths are built from it.
    ''' </summary>
    Public Sub InitVarGlobali _
                (ByVal Dir As String, ByVal Profilo As String, ByVal ServerName As String _
                , ByVal RptDir As String, ByVal OfficeDir As String _
                , ByVal PrcConnect As String, ByVal PrcExt As String, ByVal PrcDir As String _
                , ByVal PrcDataType As String, ByVal PrcPrefix As String, ByVal PrcSubDataType As String _
                , ByVal CmbConnect As String, ByVal CmbExt As String, ByVal CmbDir As String _
                , ByVal CmbDataType As String, ByVal CmbPrefix As String, ByVal CmbSubDataType As String _
                , ByVal CmbAdoProvider As String, ByVal CmbAdoConnect As String, ByVal CmbRdsServerName As String _
                , ByVal PrcAdoProvider As String, ByVal PrcAdoConnect As String, ByVal PrcRdsServerName As String _
                , ByVal IntegratedSec As Boolean _
                , ByVal AscDir As String _
                , ByVal ImgDir As String _
                , ByVal BusNetDir As String _
                 , ByVal PrcName As String _
                )
        Dim i As Integer = 0

        strDir = Dir
        strNetDir = BusNetDir
        strProfilo = Profilo
        strNomeProcedura = NomeProcedura
        strServerName = ServerName

        strRptDir = RptDir
        ' Scans backwards from the second-to-last character for CLN__STD.strSep and stops at index
        ' 0, so RptDir needs at least two characters. With a backslash separator, "C:\srv\Rpt"
        ' (length 10) starts at index 8 and stops at the "\" at index 6. Since i = 6 > 3,
        ' ServerDir becomes "C:\srv\". When i ends at 3 or less, ServerDir is RptDir minus its
        ' last three characters instead.
        i = strRptDir.Length - 2
        Do While strRptDir.Chars(i) <> CLN__STD.strSep
            i = i - 1
            If i = 0 Then Exit Do
        Loop
        '5.3.3 Corretto bug sui direttori con meno di quattro lettere
        If i > 3 Then strServerDir = strRptDir.Substring(0, i + 1) Else strServerDir = strRptDir.Substring(0, strRptDir.Length - 3)

        strOfficeDir = OfficeDir
        strPrcExt = PrcExt
        strPrcDir = PrcDir
        strPrcDataType = PrcDataType

        strPrcPrefix = PrcPrefix

        strCmbExt = CmbExt
        strCmbDir = CmbDir

        strCmbDataType = CmbDataType
        strCmbPrefix = CmbPrefix
        strCmbAdoProvider = CmbAdoProvider
        strCmbConnect = CmbConnect
        strCmbRdsServerName = CmbRdsServerName

        strPrcAdoProvider = PrcAdoProvider
        strPrcConnect = PrcConnect
        strPrcRdsServerName = PrcRdsServerName

        bIntegratedSec = IntegratedSec

        strAscDir = AscDir
        ' Drops RptDir's last three characters and appends "Images": "C:\srv\Rpt" gives
        ' "C:\srv\Images". This relies on RptDir ending in a three-character folder name with no
        ' trailing separator.
        strImgDir = strRptDir.Substring(0, strRptDir.Length - 3) & "Images"

        ' Creazione oggetto e assegnazione parametri necessari
        oDbAp.Nome = PrcName
        ' The procedure database gets the ADO connection string, and a type of SQLServer7 is
        ' stored as SQLServer, as InitDBAzienda also does. The DbCmb type below is copied without
        ' that mapping.
        oDbAp.Connect = PrcAdoConnect

        'WEB 3.8
        If PrcSubDataType = "SQLServer7" Then oDbAp.Tipo = "SQLServer" Else oDbAp.Tipo = PrcSubDataType
        oDbCmb.Connect = CmbAdoConnect

        'WEB 3.8
        oDbCmb.Tipo = CmbSubDataType

    End Sub
#End Region

#Region " Imposta Variabili Globali Database della Procedura "
    ''' <summary>
    ''' Stores a copy of the table in oDbAp.dttDalconf and then clears the caller's table, so after
    ''' the call its rows survive only in the copy.
    ''' </summary>
    Public Function SetPrcDalConf(ByRef dttIn As DataTable) As Boolean
        oDbAp.dttDalconf = dttIn.Copy
        dttIn.Clear()
    End Function

#End Region

#Region " Imposta Variabile con ordini multilanguage  "
    ''' <summary>
    ''' Same hand-over as SetPrcDalConf, but into oDb.dttOrderTbl: the caller's table is copied and
    ''' then emptied.
    ''' </summary>
    Public Function SetOrderTblAzienda(ByRef dttIn As DataTable) As Boolean
        oDb.dttOrderTbl = dttIn.Copy
        dttIn.Clear()
    End Function


    ''' <summary>
    ''' Defaults to "Full" and accepts any text.
    ''' </summary>
    Public Property InstallType() As String
        Set(ByVal Value As String)
            strInstallType = Value
        End Set
        Get
            Return strInstallType
        End Get
    End Property

#End Region

#Region " InitParametri "
    ''' <summary>
    ''' Overwrites the profile set by InitVarGlobali and sets oDb.Nome, which InitDBAzienda sets
    ''' again. The order of the init calls therefore decides both values.
    ''' </summary>
    Public Sub InitParametri(ByVal Utente As String, ByVal Password As String, ByVal Database As String, ByVal ProfiloPred As String, ByVal ProgrammaAvvio As String, ByVal AvvioRestrict As Boolean, ByVal ParametriProgrammaAvvio As String, ByVal AvvioBatch As Boolean)
        oUser.Nome = Utente
        oUser.Pwd = Password
        oDb.Nome = Database
        strProfilo = ProfiloPred
        strProgrammaAvvio = ProgrammaAvvio
        bRestrict = AvvioRestrict
        bBatch = AvvioBatch
        strParamPerProgrammaAvvio = ParametriProgrammaAvvio
    End Sub
#End Region

#Region " InitDBAzienda "
    ''' <summary>
    ''' Fills the company database descriptor oDb. A type of "SQLServer7" is stored as "SQLServer"
    ''' and any other type as given; IntegrSec is always overwritten.
    ''' </summary>
    Public Sub InitDBAzienda(ByVal NomeDatabase As String _
                             , ByVal TipoDatabase As String _
                             , ByVal StringaConnessione As String _
                             , ByVal NomeServer As String _
                             , ByVal NomeUtente As String, ByVal PwdUtente As String _
                             , ByVal IntegrateSeccurity As Boolean)

        oDb.Nome = NomeDatabase
        If TipoDatabase = "SQLServer7" Then oDb.Tipo = "SQLServer" Else oDb.Tipo = TipoDatabase

        oDb.Connect = StringaConnessione
        oDb.ServerDB = NomeServer
        ' An empty user name leaves any NomeUt and PwdUt stored earlier unchanged.
        If Not NomeUtente = "" Then
            oDb.NomeUt = NomeUtente
            oDb.PwdUt = PwdUtente
        End If

        oDb.IntegrSec = IntegrateSeccurity

    End Sub
#End Region

#Region " SetDittaCorrente "
    ''' <summary>
    ''' The value is read back through the Ditta property and is also used by any code that reads
    ''' oDb.Ditta directly.
    ''' </summary>
    Public Sub SetDittaCorrente(ByVal strDitta As String)
        oDb.Ditta = strDitta
    End Sub
#End Region

#Region " SetNDEC "
    ''' <summary>
    ''' Validates the four decimal counts, stores them, and rebuilds the strings returned by
    ''' FormatQta, FormatPrzUn and FormatPrzUnVal. Negative counts fall back to defaults: 2 for
    ''' prices and 3 for quantities. The time count also falls back to 4 when it is zero.
    ''' </summary>
    Public Sub SetNumeroDecimali(ByVal nDecPrzUn As Integer, ByVal nDecPrzUnVal As Integer, ByVal nDecquantità As Integer, ByVal nDecSuTempiDiba As Integer)

        If nDecPrzUnVal < 0 Then nDecPrzUnVal = 2
        If nDecPrzUn < 0 Then nDecPrzUn = 2

        If nDecquantità < 0 Then nDecquantità = 3
        If nDecSuTempiDiba <= 0 Then nDecSuTempiDiba = 4

        'VARIABILI NDEC GESTITE DA TABVALU
        If Not oGvar.bIgnoraLimiteNumeroMassimoDecimali Then
            ' Unless oGvar.bIgnoraLimiteNumeroMassimoDecimali is set, an out-of-range count is
            ' reset to its default rather than clamped: 6 price decimals become 2, not 4, and 9
            ' time decimals become 4.
            If nDecPrzUn > 4 Then nDecPrzUn = 2
            If nDecPrzUnVal > 4 Then nDecPrzUnVal = 2

            If nDecquantità > 5 Then nDecquantità = 3
            If nDecSuTempiDiba >= 9 Then nDecSuTempiDiba = 4
        End If

        nDecPrezziunitari = nDecPrzUn
        nDecPrezziValuta = nDecPrzUnVal
        nDecQuant = nDecquantità
        nDecSuTempiDb = nDecSuTempiDiba

        ' Appends nDecQuant zeros to "#,##0.". A count of 3 gives "#,##0.000", while 0 gives
        ' "#,##0.", whose trailing dot TrimEnd removes to leave "#,##0".
        strFormatQta = ("#,##0." & "".PadLeft(nDecQuant, "0"c)).TrimEnd("."c)
        strFormatPrezziunitari = ("#,##0." & "".PadLeft(nDecPrezziunitari, "0"c)).TrimEnd("."c)
        strFormatPrezziValuta = ("#,##0." & "".PadLeft(nDecPrezziValuta, "0"c)).TrimEnd("."c)
    End Sub

#End Region

#Region " InitActKey "
    ''' <summary>
    ''' Passes the licence data straight to oActkey without any checks of its own.
    ''' </summary>
    Public Sub InitActKey(ByVal Release As String, ByVal NumeroUtenti As Integer, _
                          ByVal Demo As String, ByVal DataScadenza As String, _
                          ByVal Matricola As Integer, ByVal ModuliAbilitati As String, _
                          ByVal ModuliAcquistati As Integer, ByVal ModuliExtAcquistati As Integer, _
                          ByVal ModuliSupAcquistati As Integer, ByVal ModuliSupExtAcquistati As Integer, _
                          ByVal ModuliPtnAcquistati As Integer, ByVal ModuliPtnExtAcquistati As Integer)

        oActkey.InitActKey(Release, NumeroUtenti, Demo, DataScadenza, Matricola, ModuliAbilitati _
                            , ModuliAcquistati, ModuliExtAcquistati _
                            , ModuliSupAcquistati, ModuliSupExtAcquistati _
                            , ModuliPtnAcquistati, ModuliPtnExtAcquistati)
    End Sub
#End Region

#Region " InitModuliAzienndaDitta "
    ''' <summary>
    ''' Passes the company module masks to oActkey; CanExecute later tests program masks against
    ''' oActkey's Moduli*Azienda values.
    ''' </summary>
    Public Sub InitModuliAziendaDitta(ByVal ModuliAzienda As Integer, ByVal ModuliExtAzienda As Integer, _
                                      ByVal ModuliSupAzienda As Integer, ByVal ModuliSupExtAzienda As Integer, _
                                      ByVal ModuliPtnAzienda As Integer, ByVal ModuliPtnExtAzienda As Integer)

        oActkey.InitModuliAziendaDitta(ModuliAzienda, ModuliExtAzienda, ModuliSupAzienda, ModuliSupExtAzienda, ModuliPtnAzienda, ModuliPtnExtAzienda)

    End Sub
#End Region

#Region " Properties ReadOnly "
    ''' <summary>
    ''' Batch runs get a per-process name so that concurrent batch jobs write separate files:
    ''' process id 4120 gives Dir &amp; "\BusNetBatch_4120.log". Interactive runs always use Dir
    ''' &amp; "\BusNet_error.log".
    ''' </summary>
    Public ReadOnly Property ErrorLogFile() As String
        Get
            If bBatch Then
                Return strDir & "\" & "BusNetBatch_" & Process.GetCurrentProcess.Id.ToString & ".log"
            Else
                Return strDir & "\" & "BusNet_error.log"
            End If
        End Get
    End Property
    Public Property NomeProcedura() As String
        Get
            Return strNomeProcedura
        End Get
        Set(ByVal Value As String)
            strNomeProcedura = Value
        End Set
    End Property
    Public ReadOnly Property Dir() As String
        Get
            Return strDir
        End Get
    End Property
    Public ReadOnly Property NetDir() As String
        Get
            Return strNetDir
        End Get
    End Property
    ''' <summary>
    ''' Derived in InitVarGlobali. Until then it is Nothing, and the translation paths built from it
    ''' reduce to "\Script\".
    ''' </summary>
    Public ReadOnly Property ServerDir() As String
        Get
            Return strServerDir
        End Get
    End Property
    Public ReadOnly Property RptDir() As String
        Get
            Return strRptDir
        End Get
    End Property
    Public ReadOnly Property OfficeDir() As String
        Get
            Return strOfficeDir
        End Get
    End Property
    Public ReadOnly Property CmbDir() As String
        Get
            Return strCmbDir
        End Get
    End Property
    Public ReadOnly Property AscDir() As String
        Get
            Return strAscDir
        End Get
    End Property
    Public ReadOnly Property ImgDir() As String
        Get
            Return strImgDir
        End Get
    End Property
    Public Property DesktopDir() As String
        Get
            Return strDesktopDir
        End Get
        Set(ByVal Value As String)
            strDesktopDir = Value
        End Set
    End Property
    Public ReadOnly Property ServerName() As String
        Get
            Return strServerName
        End Get
    End Property
    Public ReadOnly Property Profilo() As String
        Get
            Return strProfilo
        End Get
    End Property
    Public ReadOnly Property PrcExt() As String
        Get
            Return strPrcExt
        End Get
    End Property
    Public ReadOnly Property PrcDir() As String
        Get
            Return strPrcDir
        End Get
    End Property
    Public ReadOnly Property PrcDataType() As String
        Get
            Return strPrcDataType
        End Get
    End Property
    Public ReadOnly Property PrcPrefix() As String
        Get
            Return strPrcPrefix
        End Get
    End Property
    Public ReadOnly Property CmbExt() As String
        Get
            Return strCmbExt
        End Get
    End Property
    Public ReadOnly Property CmbDataType() As String
        Get
            Return strCmbDataType
        End Get
    End Property
    Public ReadOnly Property CmbPrefix() As String
        Get
            Return strCmbPrefix
        End Get
    End Property
    Public ReadOnly Property CmbAdoProvider() As String
        Get
            Return strCmbAdoProvider
        End Get
    End Property
    Public ReadOnly Property CmbConnect() As String
        Get
            Return strCmbConnect
        End Get
    End Property
    Public ReadOnly Property CmbRdsServerName() As String
        Get
            Return strCmbRdsServerName
        End Get
    End Property
    Public ReadOnly Property PrcAdoProvider() As String
        Get
            Return strPrcAdoProvider
        End Get
    End Property
    Public ReadOnly Property PrcConnect() As String
        Get
            Return strPrcConnect
        End Get
    End Property
    Public ReadOnly Property PrcRdsServerName() As String
        Get
            Return strPrcRdsServerName
        End Get
    End Property
    Public ReadOnly Property IntegratedSec() As Boolean
        Get
            Return bIntegratedSec
        End Get
    End Property
    Public ReadOnly Property AvvioRestrict() As Boolean
        Get
            Return bRestrict
        End Get
    End Property
    ''' <summary>
    ''' Can be changed after InitParametri; from then on the new value affects both dialog routing
    ''' and ErrorLogFile.
    ''' </summary>
    Public Property Batch() As Boolean
        Get
            Return bBatch
        End Get
        Set(ByVal Value As Boolean)
            bBatch = Value
        End Set
    End Property
    Public ReadOnly Property AvvioProgramma() As String
        Get
            Return strProgrammaAvvio
        End Get
    End Property
    Public ReadOnly Property AvvioProgrammaParametri() As String
        Get
            Return strParamPerProgrammaAvvio
        End Get
    End Property
#End Region

#Region " Strutture "
    ''' <summary>
    ''' Returns the live oActkey object rather than a copy.
    ''' </summary>
    Public ReadOnly Property ActKey() As CLE__ACTK
        Get
            Return oActkey
        End Get
    End Property
    Public ReadOnly Property User() As CLE__USER
        <System.Diagnostics.DebuggerStepThroughAttribute()> Get
            Return oUser
        End Get
    End Property
    Public ReadOnly Property Db() As CLE__DB
        Get
            Return oDb
        End Get
    End Property
    Public ReadOnly Property DbAp() As CLE__DBAP
        Get
            Return oDbAp
        End Get
    End Property
    Public ReadOnly Property DbCmb() As CLE__DBCMB
        Get
            Return oDbCmb
        End Get
    End Property
#End Region

#Region " Properties di lettura parametri "
    ''' <summary>
    ''' Reads oDb.Ditta, which SetDittaCorrente sets. DebuggerStepThrough makes the debugger step
    ''' over this getter.
    ''' </summary>
    Public ReadOnly Property Ditta() As String
        <System.Diagnostics.DebuggerStepThroughAttribute()> Get
            Return oDb.Ditta
        End Get
    End Property

    ''' <summary>
    ''' Joins the database type and server version with a space, then adds the database name,
    ''' oActkey.Matricola and oActkey.Utenti separated by "|", e.g. "SQLServer V|MYDB|1234|10". It
    ''' is passed to CLN__STD.GestError as context.
    ''' </summary>
    Public ReadOnly Property InfoError() As String
        Get
            Return oDb.Tipo & " " & oDb.SQLServerVersion & "|" & oDb.Nome & "|" & oActkey.Matricola & "|" & oActkey.Utenti
        End Get
    End Property

    'Formato degli importi (unitario in valuta, netto in valuta)
    Public ReadOnly Property FormatPrzUn() As String
        Get
            Return strFormatPrezziunitari
        End Get
    End Property
    Public ReadOnly Property FormatPrzUnVal() As String
        Get
            Return strFormatPrezziValuta
        End Get
    End Property
    'Formato degli importi (unitario in Euri, netto in euro)
    Public ReadOnly Property FormatImporti() As String
        Get
            ' Always two decimals, unlike the price formats, which follow SetNumeroDecimali.
            ' NDecImporti and NDecImpVal likewise return a constant 2.
            Return "#,##0.00"
        End Get
    End Property
    Public ReadOnly Property FormatImpVal() As String
        Get
            Return "#,##0.00"
        End Get
    End Property
    'Formato Sconti lettura parametri (sconto)
    Public ReadOnly Property FormatSconti() As String
        Get
            ' Two decimals with no thousands separator, unlike the amount formats.
            Return "0.00"
        End Get
    End Property
    'Formato Quant lettura parametri (quantitq)
    Public ReadOnly Property FormatQta() As String
        Get
            Return strFormatQta
        End Get
    End Property
    'Formato Quant lettura parametri (quantitq)
    Public ReadOnly Property FormatTempi() As String
        Get
            ' Returns strFormatTempi as initialized. SetNumeroDecimali changes NDecSuTempiDiba but
            ' not this string.
            Return strFormatTempi
        End Get
    End Property
    'Precisione sulla quantita.  (quantitq) (tempi di
    Public ReadOnly Property NDecQta() As Integer
        Get
            Return nDecQuant
        End Get
    End Property
    Public Property NdecDaTabvalu() As Boolean
        Get
            Return bNdecDaTabvalu
        End Get
        Set(ByVal Value As Boolean)
            bNdecDaTabvalu = Value
        End Set
    End Property
    Public ReadOnly Property NDecImpVal() As Integer
        Get
            Return 2
        End Get
    End Property
    'Precisione sugli importi
    Public ReadOnly Property NDecImporti() As Integer
        Get
            Return 2
        End Get
    End Property
    'Precisione su prezzo unitario
    Public ReadOnly Property NDecPrzUn() As Integer
        Get
            Return nDecPrezziunitari
        End Get
    End Property
    'Precisione prezzo unitario in valuta
    Public ReadOnly Property NDecPrzUnVal() As Integer
        Get
            Return nDecPrezziValuta
        End Get
    End Property
    'Precisione sui tempi Su parametri tempi (tempi di produzione) (QuantitaD) IN AVANZATO E IN DBAVANZTO METTERE 0
    Public ReadOnly Property NDecSuTempiDiba() As Integer
        Get
            Return nDecSuTempiDb
        End Get
    End Property
    'CLOUD-BOX Titolo dei messaggi Da tradurre
    Public ReadOnly Property MSGTTL() As String
        Get
            ' Same text as NomeProcedura, the caption used by the desktop dialog helpers.
            Return NomeProcedura
        End Get
    End Property
#End Region

#Region " TraduciMessaggio "

    ''' <summary>
    ''' Translates a message identified by program name and lMsgId. An empty language code is
    ''' replaced by "it-IT" on User, permanently. For "it-IT" with Lingua 0, the source text is
    ''' returned with its "|" markers removed and no file is read. Otherwise bTrMsgOld chooses
    ''' between CLN__STD.TraduciMessaggio and this class's string overload, both given ServerDir
    ''' &amp; "\Script\" as the folder and strMsg as the fallback.
    ''' </summary>
    Public Function TransMsg(ByVal strProgram As String, ByVal lMsgId As Long, ByVal strMsg As String) As String
        If User.CodLingua.Trim = "" Then User.CodLingua = "it-IT"
        If User.CodLingua = "it-IT" And User.Lingua = 0 Then
            Return strMsg.Replace("|", "")

        ElseIf bTrMsgOld Then
            Return SytaVan.CLN__STD.TraduciMessaggio(strProgram, ServerDir & "\Script\", User.CodLingua, lMsgId, strMsg)

        Else
            Return TraduciMessaggio(strProgram, ServerDir & "\Script\", User.CodLingua, lMsgId, strMsg)

        End If
    End Function
    ''' <summary>
    ''' Same language handling as TransMsg, but the message file is identified from oChild's type
    ''' instead of a program name. The old routine receives the type's assembly name, and the new
    ''' path hands the Type itself to LocalizationManager.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Function Tr(ByRef oChild As Object, ByVal lMsgId As Long, ByVal strMsg As String) As String
        Dim myChildClass As String
        If User.CodLingua.Trim = "" Then User.CodLingua = "it-IT"

        If User.CodLingua = "it-IT" And User.Lingua = 0 Then
            Return strMsg.Replace("|", "")

        Else
            ' AssemblyQualifiedName reads "Namespace.Type, AssemblyName, ...". Skipping past the
            ' first comma and its space, then cutting at the next comma, leaves the simple
            ' assembly name: "SytaVan.FRMXYZ, BNXYZ, ..." yields "BNXYZ".
            myChildClass = oChild.GetType.AssemblyQualifiedName
            myChildClass = myChildClass.Substring(myChildClass.IndexOf(",") + 2)
            myChildClass = myChildClass.Substring(0, myChildClass.IndexOf(","))

            If bTrMsgOld Then
                Return CLN__STD.TraduciMessaggio(myChildClass, ServerDir & "\Script\", User.CodLingua, lMsgId, strMsg)

            Else
                Return TraduciMessaggio(oChild.GetType, ServerDir & "\Script\", User.CodLingua, lMsgId, strMsg)

            End If
        End If


    End Function

    'Traduci i controlli passati in input (non le classi BNchild)
    Public Sub TraduciControlli(ByVal form As System.ComponentModel.Component)
        ' Skips translation for FRIENDLY runs, for the old translation mode and for the Italian
        ' default, then asks LocalizationManager to translate the component's texts from
        ' ServerDir\Script\. Every exception is swallowed, so on failure the texts stay as they
        ' were.
        Try
            If CLN__STD.FRIENDLY Then Exit Sub
            If bTrMsgOld Then Exit Sub 'Traduzione vecchia
            If User.CodLingua = "it-IT" And User.Lingua = 0 Then Exit Sub

            LocalizationManager.AssignTranslatedTextToProperties(form, ServerDir & "\Script\", User.CodLingua)

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Translation for a named program. It is used when bTrMsgOld is off and is also callable
    ''' directly with any folder.
    ''' </summary>
    Public Function TraduciMessaggio(ByVal strProgram As String, ByVal strDir As String, ByVal strLingua As String, ByVal lMsgId As Long, ByVal strMsg As String) As String
        Dim strFile As String
        Dim strMessage As String

        ' Builds "<dir><program>_<language>.int": folder "C:\srv\Script\", program "BN__CHILD" and
        ' "en-US" give "C:\srv\Script\BN__CHILD_en-US.int". strDir must already end with a
        ' separator, as the argument from TransMsg does.
        strFile = strDir & strProgram & "_" & strLingua & ".int"
        Try
            ' Any load failure returns the untranslated strMsg, with its "|" markers still in
            ' place.
            strMessage = LocalizationManager.LoadMessage(strFile, lMsgId.ToString, strMsg)
        Catch ex As Exception
            strMessage = strMsg
        End Try

        Return strMessage
    End Function

    ''' <summary>
    ''' Type-based translation used by Tr; LocalizationManager locates the file from oType, and any
    ''' failure falls back to strMsg.
    ''' </summary>
    Public Function TraduciMessaggio(ByVal oType As Type, ByVal strDir As String, ByVal strLingua As String, ByVal lMsgId As Long, ByVal strMsg As String) As String
        Dim strFile As String = ""
        Dim strMessage As String

        'Rileggi il file messaggio
        Try
            strMessage = LocalizationManager.LoadMessage(oType, strDir, strLingua, lMsgId.ToString, strMsg)
        Catch ex As Exception
            strMessage = strMsg
        End Try

        Return strMessage

    End Function

#End Region

#Region " Funzione di controllo estesa "
    'Inizio 5.1.6 --> Controlli di Calcolo CodiceFiscale e Partita Iva da BusNET. 
    Public Overridable Function CheckCfpi(ByVal nTipo As Integer, ByVal strCF As String) As Boolean
        ' Validates a 16-character code (nTipo 1), an 11-digit number (nTipo 2), or either one by
        ' length (nTipo 3), and returns True only when the last character matches the computed
        ' check value. Length and first-digit rules return False early, as does a character
        ' outside the allowed range. Any other exception is rethrown as NTSException via
        ' CLN__STD.GestError. The method is Overridable, so a subclass can replace the whole
        ' check.
        Dim [cChar] As String
        Dim nSomma As Integer
        Dim nCheck As Integer
        Dim strCk As String
        Dim i As Integer
        ' The array and the running sum are locals that start at 0 on each call. The code path
        ' fills indexes 1 to 26, and the number path overwrites indexes 1 to 10.
        Dim nOddEven(0 To 27) As Integer

        Try

            If nTipo = 1 And Len(strCF) <> 16 Then
                CheckCfpi = False
                Exit Function
            End If

            If nTipo = 2 And Len(strCF) <> 11 Then
                CheckCfpi = False
                Exit Function
            End If

            ' For nTipo 2, a leading 8 or 9 is rejected before any digit is checked.
            If nTipo = 2 And (Left(strCF, 1) = "8" Or Left(strCF, 1) = "9") Then
                CheckCfpi = False
                Exit Function
            End If

            ' nTipo 3 accepts either length; the routing below then picks the path from the
            ' length.
            If nTipo = 3 And Len(strCF) <> 16 And Len(strCF) <> 11 Then
                CheckCfpi = False
                Exit Function
            End If

            ' nTipo 1 always takes the code path and nTipo 2 always the number path. Any other
            ' nTipo goes to the number path when the length is 11 and to the code path otherwise;
            ' values outside 1 to 3 get no length check at all.
            If nTipo = 1 Then GoTo Checkcf
            If nTipo = 2 Then GoTo CheckPi
            If Len(strCF) = 11 Then GoTo CheckPi

            'Check codice fiscale --> in posizione 2,4,6,...almeno fino a 14 cifre number
            'ad eccezione di 8, 16, 18, 20 sono Decimal number con ASCII< =57
            'Check codice fiscale --> in posizione 1,3,5,...almeno fino a 15 cifre number
            'ad eccezione di 11 (009) sono Letter con ASCII> =65

Checkcf:
            nOddEven(1) = 1
            nOddEven(2) = 0
            nOddEven(3) = 5
            nOddEven(4) = 7
            nOddEven(5) = 9
            nOddEven(6) = 13
            nOddEven(7) = 15
            nOddEven(8) = 17
            nOddEven(9) = 19
            nOddEven(10) = 21
            nOddEven(11) = 2
            nOddEven(12) = 4
            nOddEven(13) = 18
            nOddEven(14) = 20
            nOddEven(15) = 11
            nOddEven(16) = 3
            nOddEven(17) = 6
            nOddEven(18) = 8
            nOddEven(19) = 12
            nOddEven(20) = 14
            nOddEven(21) = 16
            nOddEven(22) = 10
            nOddEven(23) = 22
            nOddEven(24) = 25
            nOddEven(25) = 24
            nOddEven(26) = 23

            ' Only the first 15 characters add to the sum; the 16th is the check character
            ' compared afterwards.
            For i = 1 To 15

                [cChar] = Mid(strCF, i, 1)

                ' Accepts ASCII 48 to 90: the digits, the punctuation between them and the
                ' capitals, and "A" to "Z". Lowercase letters fail here, so callers must
                ' upper-case the input first.
                If Asc([cChar]) < 48 Or Asc([cChar]) > 90 Then
                    CheckCfpi = False
                    Exit Function
                End If

                ' Even positions add the digit value (char - 48) or the letter index (char - 65),
                ' so "A" adds 0 and "C" adds 2.
                If i Mod 2 = 0 Then
                    If Asc([cChar]) < 64 Then
                        nSomma = nSomma + (Asc([cChar]) - 48)
                    Else
                        nSomma = nSomma + (Asc([cChar]) - 65)
                    End If
                Else
                    ' Odd positions look up nOddEven, digits at index char - 47 and letters at
                    ' index char - 64. So "0" and "A" both read index 1 and add 1, while "5" and
                    ' "F" both read index 6 and add 13.
                    If Asc([cChar]) < 64 Then
                        nSomma = nSomma + nOddEven(Asc([cChar]) - 47)
                    Else
                        nSomma = nSomma + nOddEven(Asc([cChar]) - 64)
                    End If
                End If
            Next i

            ' The check letter is Chr(64 + sum Mod 26 + 1). A sum of 27 gives 27 Mod 26 = 1, plus
            ' 1 is 2, and Chr(66) = "B"; the result always falls between "A" and "Z".
            nCheck = nSomma Mod 26
            nCheck = nCheck + 1
            strCk = Chr(64 + nCheck)

            ' Under the default binary compare this match is case-sensitive, so a lowercase 16th
            ' character never matches.
            If Mid(strCF, 16, 1) = strCk Then CheckCfpi = True Else CheckCfpi = False

            Exit Function

CheckPi:

            'Check numero partita iva in posizione 1,3,5,7,9 sono number con ASCII> =48 e <=57
            'Check numero partita iva in posizione 2,4,6,8,10  sono number con ASCII> =48 e <=57

            nOddEven(1) = 0
            ' Number-path table: an even-position digit d adds nOddEven(d + 1), so 6 adds
            ' nOddEven(7) = 3. Odd-position digits add their own value.
            nOddEven(2) = 2
            nOddEven(3) = 4
            nOddEven(4) = 6
            nOddEven(5) = 8
            nOddEven(6) = 1
            nOddEven(7) = 3
            nOddEven(8) = 5
            nOddEven(9) = 7
            nOddEven(10) = 9

            For i = 1 To 10

                [cChar] = Mid(strCF, i, 1)

                ' Only "0" to "9" are allowed among the first ten characters; the eleventh is read
                ' only through Val below.
                If Asc([cChar]) < 48 Or Asc([cChar]) > 57 Then
                    CheckCfpi = False
                    Exit Function
                End If

                If i Mod 2 = 0 Then
                    nSomma = CLN__STD.NTSCInt(nSomma + nOddEven(CLN__STD.NTSCInt(Val([cChar])) + 1))
                Else
                    nSomma = CLN__STD.NTSCInt(nSomma + Val([cChar]))
                End If

            Next i

            ' Each half of the sum is at most 45, so the total is at most 90 and 100 - sum stays
            ' between 10 and 100.
            nSomma = 100 - nSomma

            ' Fix-division followed by subtraction keeps the last decimal digit. A sum of 43 gives
            ' 57, Fix(5.7) = 5, and 57 - 50 = 7, which must equal the eleventh digit.
            nCheck = CLN__STD.NTSCInt(Fix(nSomma / 10))
            nCheck = nSomma - nCheck * 10

            If nCheck = Val(Mid(strCF, 11, 1)) Then CheckCfpi = True Else CheckCfpi = False

            Exit Function

        Catch ex As Exception
            ' Every unexpected error leaves as NTSException, with InfoError attached by GestError.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", InfoError, "", False))
        End Try

    End Function
#End Region

#Region " Messaggi formattati "
    ''' <summary>
    ''' Web-app dialog exchange. It posts the message under this session's WebIDMsg with the request
    ''' time and strDefault, blocks until the response time stored for that id changes, and returns
    ''' the stored answer text. strType tells the receiving side which dialog to show; the callers
    ''' in this class map the answers back to DialogResult values.
    ''' </summary>
    Public Function MyMsgBox(ByVal strType As String, ByVal strMsg As String, Optional ByVal strDefault As String = "") As String
        Dim dtRequest As DateTime = DateTime.Now
        Dim dtResponse As DateTime
        ' The "|" markers are removed here for every web dialog, whichever helper called.
        strMsg = strMsg.Replace("|", "")
        MsgBoxResp.AddMessage(WebIDMsg, dtRequest, strType, strMsg, strDefault)
        dtResponse = dtRequest
        ' Polls every 250 ms with no timeout, so the call returns only after a response with a
        ' different timestamp is recorded for this id.
        While dtRequest = dtResponse
            System.Threading.Thread.Sleep(250)
            dtResponse = MsgBoxResp.GetTimeMessage(WebIDMsg)
        End While
        ' For INPUTBOX and INPUTPWD the answer is returned as typed. For question boxes, callers
        ' compare it with codes such as "YES", "NO", "OK", "ABORT" and "RETRAY".
        Return MsgBoxResp.GetMessage(WebIDMsg)
    End Function
#End Region

#Region " Msgbox Classica "
    ''' <summary>
    ''' Shows an error. Batch runs write "MSGBOX_ERROR: " plus the text to the log, web apps send it
    ''' with an empty type code, Bis runs forward it to oBusIS, and desktop runs use MessageBox or
    ''' MsgBoxNew with style 0, depending on bMsgboxMicrosoft.
    ''' </summary>
    Public Sub MsgBoxErr(ByVal strErrore As String)
        StopRunMacro = True
        ' Only the three notification boxes beep; the question boxes below ignore bSuonoMsgBox.
        If bSuonoMsgBox Then Beep()
        If Not bBatch Then
            ' In a web app this exits before the Bis and desktop branches, so IsWebApp takes
            ' precedence over IsBis; the returned answer is ignored.
            If CLN__STD.IsWebApp Then MyMsgBox("", strErrore) : Exit Sub

            'Elab 3.6 --> Gestione messaggi Bis Interfaccia
            If CLN__STD.IsBis Then
                ' oBusIS is an Object, so this call is late-bound and fails at run time if the
                ' object has no matching method.
                oBusIS.MsgBoxErr(strErrore)
            Else

                If bMsgboxMicrosoft Then
                    MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' MsgBoxNew receives this instance as owner and a numeric style code. The
                    ' codes in this class are 0 for errors, 1 for info and exclamation, and 2 to
                    ' 13 for the question boxes.
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    mbox.MsgBox(Me, strErrore, 0, NomeProcedura)
                End If
            End If
        Else
            ' Batch runs never wait on UI; the text goes to CLN__STD.WriteMsgBoxToLog with a type
            ' prefix.
            CLN__STD.WriteMsgBoxToLog("MSGBOX_ERROR: " & strErrore)
        End If
    End Sub

    ''' <summary>
    ''' Same routing as MsgBoxErr, with web type MSG_INFO, an Information icon and MsgBoxNew style
    ''' 1.
    ''' </summary>
    Public Sub MsgBoxInfo(ByVal strErrore As String)
        StopRunMacro = True
        If bSuonoMsgBox Then Beep()
        If Not bBatch Then
            If CLN__STD.IsWebApp Then MyMsgBox("MSG_INFO", strErrore) : Exit Sub
            'Elab 3.6 --> Gestione messaggi Bis Interfaccia
            If CLN__STD.IsBis Then
                oBusIS.MsgBoxInfo(strErrore)
            Else
                If bMsgboxMicrosoft Then
                    MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    mbox.MsgBox(Me, strErrore, 1, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_INFO: " & strErrore)
        End If
    End Sub


    ''' <summary>
    ''' Same routing again, with web type MSG_EXCLAMATION and a Warning icon; the custom box
    ''' receives style 1, the same code as MsgBoxInfo.
    ''' </summary>
    Public Sub MsgBoxExclamation(ByVal strErrore As String)
        StopRunMacro = True
        If bSuonoMsgBox Then Beep()
        If Not bBatch Then
            If CLN__STD.IsWebApp Then MyMsgBox("MSG_EXCLAMATION", strErrore) : Exit Sub

            'Elab 3.6 --> Gestione messaggi Bis Interfaccia
            If CLN__STD.IsBis Then
                oBusIS.MsgBoxExclamation(strErrore)
            Else
                If bMsgboxMicrosoft Then
                    MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    mbox.MsgBox(Me, strErrore, 1, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_EXCLAMATION: " & strErrore)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Yes/No question with Yes as the default. A web answer other than "YES" becomes No, and the
    ''' Bis result is cast from whatever oBusIS returns.
    ''' </summary>
    Public Function MsgBoxInfoYesNo_DefYes(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_YESNO", strErrore)
                If strRisposta = "YES" Then res = DialogResult.Yes Else res = DialogResult.No
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoYesNo_DefYes(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 2, NomeProcedura)
                End If
            End If
        Else
            ' In batch mode res is never assigned, so the method returns DialogResult.None, and
            ' callers testing for Yes or No see neither.
            CLN__STD.WriteMsgBoxToLog("MSGBOX_YESNO_DEFYES: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Mirror of the DefYes version: web type MSG_NOYES, MessageBox default Button2 and MsgBoxNew
    ''' style 3, with web answers mapped the same way.
    ''' </summary>
    Public Function MsgBoxInfoYesNo_DefNo(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_NOYES", strErrore)
                If strRisposta = "YES" Then res = DialogResult.Yes Else res = DialogResult.No
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoYesNo_DefNo(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 3, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_YESNO_DEFNO: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Three-way question with Yes as default. Web "YES" and "NO" map to Yes and No, and any other
    ''' answer, an empty one included, maps to Cancel.
    ''' </summary>
    Public Function MsgBoxInfoYesNoCancel_DefYes(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_YESNOCANC", strErrore)
                If strRisposta = "YES" Then
                    res = DialogResult.Yes
                ElseIf strRisposta = "NO" Then
                    res = DialogResult.No
                Else
                    res = DialogResult.Cancel
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoYesNoCancel_DefYes(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 4, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_YESNOCANC_DEFYES: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Same three-way mapping with No as default: web type MSG_NOYESCANC, Button2 and style 5.
    ''' </summary>
    Public Function MsgBoxInfoYesNoCancel_DefNo(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_NOYESCANC", strErrore)
                If strRisposta = "YES" Then
                    res = DialogResult.Yes
                ElseIf strRisposta = "NO" Then
                    res = DialogResult.No
                Else
                    res = DialogResult.Cancel
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoYesNoCancel_DefNo(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 5, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_YESNOCANC_DEFNO: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Same three-way mapping with Cancel as default: web type MSG_CANCYESNO, Button3 and style 6.
    ''' </summary>
    Public Function MsgBoxInfoYesNoCancel_DefCancel(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_CANCYESNO", strErrore)
                If strRisposta = "YES" Then
                    res = DialogResult.Yes
                ElseIf strRisposta = "NO" Then
                    res = DialogResult.No
                Else
                    res = DialogResult.Cancel
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoYesNoCancel_DefCancel(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 6, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_YESNOCANC_DEFCANCEL: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' OK/Cancel with OK as default; only the web answer "OK" gives OK, and anything else gives
    ''' Cancel.
    ''' </summary>
    Public Function MsgBoxInfoOkCancel_DefOk(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_OKCANC", strErrore)
                If strRisposta = "OK" Then res = DialogResult.OK Else res = DialogResult.Cancel
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoOkCancel_DefOk(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 7, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_OKCANC_DEFOK: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Same OK/Cancel mapping with Cancel as default: web type MSG_CANCOK, Button2 and style 8.
    ''' </summary>
    Public Function MsgBoxInfoOkCancel_DefCancel(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_CANCOK", strErrore)
                If strRisposta = "OK" Then res = DialogResult.OK Else res = DialogResult.Cancel
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoOkCancel_DefCancel(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 8, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_OKCANC_DEFCANCEL: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' The web answer must be spelled "RETRAY" to give Retry; "RETRY" or any other text becomes
    ''' Cancel.
    ''' </summary>
    Public Function MsgBoxInfoRetrayCancel_DefRetray(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_RETRYCANCEL", strErrore)
                If strRisposta = "RETRAY" Then res = DialogResult.Retry Else res = DialogResult.Cancel
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoRetrayCancel_DefRetray(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.RetryCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 9, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_RETRYCANCEL_DEFRETRAY: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Same Retry/Cancel mapping with Cancel as default: web type MSG_CANCELRETRY, Button2 and
    ''' style 10.
    ''' </summary>
    Public Function MsgBoxInfoRetrayCancel_DefCancel(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_CANCELRETRY", strErrore)
                If strRisposta = "RETRAY" Then res = DialogResult.Retry Else res = DialogResult.Cancel
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoRetrayCancel_DefCancel(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.RetryCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 10, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_RETRYCANCEL_DEFCANCEL: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Abort/Retry/Ignore question. Web "ABORT" and "RETRAY" map to Abort and Retry, and any other
    ''' answer maps to Ignore. The web type code changes with the default button:
    ''' MSG_ABORTIGNORERETRY here, MSG_IGNORERETRAYABORT and MSG_RETRAYIGNOREABORT in the next two
    ''' methods.
    ''' </summary>
    Public Function MsgBoxInfoAbortRetryIgnore_DefAbort(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_ABORTIGNORERETRY", strErrore)
                If strRisposta = "ABORT" Then
                    res = DialogResult.Abort
                ElseIf strRisposta = "RETRAY" Then
                    res = DialogResult.Retry
                Else
                    res = DialogResult.Ignore
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoAbortRetryIgnore_DefAbort(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 11, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_ABORTRETRYIGNORE_DEFABORT: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Ignore as default: MessageBox Button3 and MsgBoxNew style 12.
    ''' </summary>
    Public Function MsgBoxInfoAbortRetryIgnore_DefIgnore(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_IGNORERETRAYABORT", strErrore)
                If strRisposta = "ABORT" Then
                    res = DialogResult.Abort
                ElseIf strRisposta = "RETRAY" Then
                    res = DialogResult.Retry
                Else
                    res = DialogResult.Ignore
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoAbortRetryIgnore_DefIgnore(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 12, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_ABORTRETRYIGNORE_DEFIGNORE: " & strErrore)
        End If
        Return res
    End Function

    ''' <summary>
    ''' Retry as default: MessageBox Button2 and MsgBoxNew style 13; the batch log prefix ends in
    ''' DEFRETRY.
    ''' </summary>
    Public Function MsgBoxInfoAbortRetryIgnore_DefRetray(ByVal strErrore As String) As DialogResult
        StopRunMacro = True
        Dim res As DialogResult
        If Not bBatch Then
            If CLN__STD.IsWebApp Then
                Dim strRisposta As String = MyMsgBox("MSG_RETRAYIGNOREABORT", strErrore)
                If strRisposta = "ABORT" Then
                    res = DialogResult.Abort
                ElseIf strRisposta = "RETRAY" Then
                    res = DialogResult.Retry
                Else
                    res = DialogResult.Ignore
                End If
            ElseIf CLN__STD.IsBis Then
                res = CType(oBusIS.MsgBoxInfoAbortRetryIgnore_DefRetray(strErrore), DialogResult)
            Else
                If bMsgboxMicrosoft Then
                    res = MessageBox.Show(strErrore, NomeProcedura, MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                Else
                    Dim mbox As MsgBoxNew : mbox = New MsgBoxNew
                    res = mbox.MsgBox(Me, strErrore, 13, NomeProcedura)
                End If
            End If
        Else
            CLN__STD.WriteMsgBoxToLog("MSGBOX_ABORTRETRYIGNORE_DEFRETRY: " & strErrore)
        End If
        Return res
    End Function


#Region " InputBox "

    ''' <summary>
    ''' Prompts for text. Batch runs return strDefault without prompting, web apps use an INPUTBOX
    ''' exchange, Bis runs forward to oBusIS, and desktop runs show InputBoxNew with type "S", no
    ''' masking and NomeProcedura as title.
    ''' </summary>
    Public Function InputBoxNew(ByVal strPrompt As String, Optional ByVal strDefault As String = "") As String
        StopRunMacro = True
        If bBatch Then Return strDefault
        If CLN__STD.IsWebApp Then Return MyMsgBox("INPUTBOX", strPrompt, strDefault)
        If CLN__STD.IsBis Then Return oBusIS.InputBoxNew(strPrompt, strDefault)
        Dim ib As InputBoxNew : ib = New InputBoxNew
        ib.oApp = Me
        Return ib.InputBox(strPrompt, NomeProcedura, strDefault, "S", False)
    End Function

    ''' <summary>
    ''' Masked overload. The web path sends INPUTPWD whatever bMask is, so web prompts from this
    ''' overload are always of the password kind.
    ''' </summary>
    Public Function InputBoxNew(ByVal strPrompt As String, ByVal strDefault As String, ByVal bMask As Boolean) As String
        StopRunMacro = True
        If bBatch Then Return strDefault
        If CLN__STD.IsWebApp Then Return MyMsgBox("INPUTPWD", strPrompt, strDefault)
        If CLN__STD.IsBis Then Return oBusIS.InputBoxNew(strPrompt, strDefault, bMask)
        Dim ib As InputBoxNew : ib = New InputBoxNew
        Return ib.InputBox(strPrompt, NomeProcedura, strDefault, "S", bMask)
    End Function

    ''' <summary>
    ''' Passes an explicit input type to InputBoxNew.InputBox on the desktop and to oBusIS on Bis.
    ''' The web path sends INPUTPWD and drops both strTipo and bMask.
    ''' </summary>
    Public Function InputBoxNew(ByVal strPrompt As String, ByVal strDefault As String, ByVal strTipo As String, ByVal bMask As Boolean) As String
        StopRunMacro = True
        If bBatch Then Return strDefault
        If CLN__STD.IsWebApp Then Return MyMsgBox("INPUTPWD", strPrompt, strDefault)
        If CLN__STD.IsBis Then Return oBusIS.InputBoxNew(strPrompt, strDefault, strTipo, bMask)
        Dim ib As InputBoxNew : ib = New InputBoxNew
        ib.oApp = Me
        Return ib.InputBox(strPrompt, NomeProcedura, strDefault, strTipo, bMask)
    End Function

#End Region

#Region " MakeScript - Nuova funzione (5.3.1) di traspsile del codice per il CLE__SCRIPT "
    ''' <summary>
    ''' Produces an INT__SCRIPT instance from an XML script given as a file or as text. A use
    ''' element switches to loading a prebuilt DLL from NetDir; otherwise the scriptCode text is
    ''' compiled in memory as VB against framework, reference and DevExpress assemblies, and
    ''' strNomeClasse is instantiated. It returns True with oScript Nothing when there is nothing to
    ''' load, and False when the script file is missing or unreadable. Any other failure writes
    ''' Script_Error.LOG and throws NTSException.
    ''' </summary>
    Public Function MakeScript(ByVal strFileScript As String, ByVal strNomeClasse As String, ByRef oScript As INT__SCRIPT, Optional ByVal strTestoScript As String = "") As Boolean
        Dim strCode As String = ""

        Dim strReference As String = "", strError As String = ""
        Dim bDllUse As Boolean = False, strDllName As String = "", strFileErrore As String = ""

        Try

            ' Cleared first, so every early return leaves oScript as Nothing.
            oScript = Nothing

            ' On iOS or Android runs, and on FRIENDLY runs that name a script file, scripts are
            ' skipped and reported as success. FRIENDLY runs with inline text only carry on.
            If CLN__STD.IOS Or CLN__STD.ANDROID Then Return True
            If CLN__STD.FRIENDLY Then If Not strFileScript = "" Then Return True


            'Verifica se il file di script esiste
            If strFileScript = "" And strTestoScript = "" Then Return True
            ' A file name takes precedence over strTestoScript: the file's trimmed contents
            ' replace the passed text. Any exception while checking or reading the file returns
            ' False.
            If Not strFileScript = "" Then
                'Se lo script è in output su file
                Try
                    'Verifica esistenza file script
                    If Not File.Exists(strFileScript) Then Return False

                    'Verifica esistenza codice script
                    Dim SourceReader As New StreamReader(strFileScript)
                    strTestoScript = SourceReader.ReadToEnd().Trim()
                    SourceReader.Close()
                Catch
                    Return False
                End Try
            End If

            'Funzioncina ricorsiva Che va a fare il parse dell'xml per ottenere il codice e le referenze 
            Dim xmlContext As New XmlParserContext(Nothing, Nothing, Nothing, XmlSpace.None)
            ' Parses the text as an XML fragment, so several top-level elements are accepted
            ' without a single root element.
            Dim reader As Xml.XmlTextReader = New Xml.XmlTextReader(strTestoScript, XmlNodeType.Element, xmlContext)
            ' A Nothing resolver stops the reader from fetching external resources that the text
            ' might reference.
            reader.XmlResolver = Nothing

            ' The names "use" and "reference" match in any case, but "scriptCode" matches only
            ' exactly. Each reference's assembly attribute is appended with a trailing "|", which
            ' the step after the loop trims, and a later use element replaces an earlier one's DLL
            ' name.
            While reader.Read()
                'Caso assembly
                If reader.Name.ToLower = "use" Then bDllUse = True : strDllName = reader.GetAttribute("assembly")

                'Caso Reference
                If reader.Name.ToLower = "reference" Then strReference &= reader.GetAttribute("assembly") & "|"

                'Caso Script Code
                If reader.Name = "scriptCode" Then strCode = reader.ReadElementString("scriptCode").Trim
            End While
            reader.Close()

            'Elimina l'ultimo carattere "|"
            If strReference.Length > 0 Then strReference = strReference.Substring(0, strReference.Length - 1)

            'Check parte setup
            If strCode = "" And Not bDllUse Then
                ' This throw and the one below are inside the outer Try, so they are caught there,
                ' logged to Script_Error.LOG and rethrown through GestError.
                Throw New NTSException(Tr(Me, 127791222111875000, "BE__FRWK.MakeScript: nessun Codice trovato nel file di script '|" & strFileScript & "|'"))
            End If
            If bDllUse And strDllName = "" Then
                Throw New NTSException(Tr(Me, 127791222112031250, "BE__FRWK.MakeScript: nel file di script '|" & strFileScript & "|' è stato impostato di utilizzare una dll senza indicarne il nome"))
            End If

            'Compila la parte degli script o delle dll
            If bDllUse Then

                'Codice dll
                Dim asmDll As System.Reflection.Assembly = System.Reflection.Assembly.LoadFrom(NetDir & "\" & strDllName)
                ' In the DLL path the class is looked up as "SytaVan." plus the name, ignoring
                ' case. A missing class throws here, outside the inner Try, so it reaches the
                ' outer Catch and the error log.
                Dim t As Type = asmDll.GetType("SytaVan." & strNomeClasse, True, True)

                ' Assigning the new object to oScript converts it to INT__SCRIPT at run time. A
                ' class that does not implement the interface fails here and is reported with the
                ' DLL and script paths and the inner message.
                Try
                    'Istanzia classe per chiamata funzione
                    If Not t Is Nothing Then
                        oScript = Activator.CreateInstance(t)
                    Else
                        Throw New NTSException(Tr(Me, 127791222112187500, "BE__FRWK.MakeScript: nella DLL '|" & NetDir & "\" & strDllName & "|' impostata nel file di script '|" & strFileScript & "|' non è stata trovata la classe '|" & strNomeClasse & "|'"))
                    End If
                Catch ex As Exception
                    Throw New NTSException(Tr(Me, 127791222112343750, "BE__FRWK.MakeScript: Errori in fase di attivazione DLL '|" & NetDir & "\" & strDllName & "|' contenuta nello script '|" & strFileScript & "|': " & vbCrLf & "|" & ex.Message & "|"))
                End Try

                ' In DLL mode any scriptCode and reference elements are ignored and nothing is
                ' compiled.
                Return True
            End If

            'Compila la parte LGS
            'Fine 5.1.20 Unione Bistwo --> Passo alle DLL
            Dim Prms As CodeDom.Compiler.CompilerParameters = New CodeDom.Compiler.CompilerParameters()
            ' Compiled into memory with debug information and no executable, so no assembly file
            ' is left in NetDir.
            Prms.GenerateInMemory = True
            Prms.GenerateExecutable = False
            Prms.IncludeDebugInformation = True
            ' Each IndexOf test runs against a fresh collection that holds none of these paths
            ' yet. As a result, every listed framework assembly is added by name and every product
            ' DLL by its NetDir path.
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\mscorlib.dll") <> -1 Then Prms.ReferencedAssemblies.Add("mscorlib.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\system.dll") <> -1 Then Prms.ReferencedAssemblies.Add("system.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\system.windows.forms.dll") <> -1 Then Prms.ReferencedAssemblies.Add("system.windows.forms.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\Microsoft.VisualBasic.dll") <> -1 Then Prms.ReferencedAssemblies.Add("Microsoft.VisualBasic.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\System.Data.dll") <> -1 Then Prms.ReferencedAssemblies.Add("System.Data.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\System.XML.dll") <> -1 Then Prms.ReferencedAssemblies.Add("System.XML.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\System.Drawing.dll") <> -1 Then Prms.ReferencedAssemblies.Add("System.Drawing.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\System.Runtime.Remoting.dll") <> -1 Then Prms.ReferencedAssemblies.Add("System.Runtime.Remoting.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BN__STD.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BN__STD.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BE__FRWK.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BE__FRWK.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BE__MENU.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BE__MENU.dll")

            ' Web apps compile against BW__CHIL and every Gizmox*.dll found in NetDir; other runs
            ' use BN__CHIL instead.
            If CLN__STD.IsWebApp Then
                If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BW__CHIL.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BW__CHIL.dll")
                Dim appEntries As String()
                appEntries = Directory.GetFiles(NetDir, "Gizmox*.dll")
                For Each appFile As String In appEntries
                    If Not Prms.ReferencedAssemblies.IndexOf(appFile) <> -1 Then Prms.ReferencedAssemblies.Add(appFile)
                Next
            Else
                If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BN__CHIL.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BN__CHIL.dll")
            End If

            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BE__CZOO.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BE__CZOO.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BELBMENU.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BELBMENU.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BE__BASN.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BE__BASN.dll")
            If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\BD__BASE.dll") <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\BD__BASE.dll")

            Dim DevExpressEntries As String()
            ' Only DevExpress files whose upper-cased name contains the text tested here are
            ' referenced; other DevExpress DLLs in NetDir are left out.
            DevExpressEntries = Directory.GetFiles(NetDir, "DevExpress*.dll")
            For Each appFile As String In DevExpressEntries
                If appFile.ToUpper.IndexOf("V6.2.DLL") > -1 Then
                    If Not Prms.ReferencedAssemblies.IndexOf(appFile) <> -1 Then Prms.ReferencedAssemblies.Add(appFile)
                End If
            Next

            ' A reference found in NetDir is added by its full path. Otherwise the bare name is
            ' passed on for the compiler to resolve, as for a framework name such as
            ' System.Web.dll.
            If strReference.Length > 0 Then
                Dim AppsEntries() As String = strReference.Split("|"c)
                For Each appFile As String In AppsEntries
                    If System.IO.File.Exists(NetDir & "\" & appFile) Then
                        If Not Prms.ReferencedAssemblies.IndexOf(NetDir & "\" & appFile) <> -1 Then Prms.ReferencedAssemblies.Add(NetDir & "\" & appFile)
                    Else
                        If Not Prms.ReferencedAssemblies.IndexOf(appFile) <> -1 Then Prms.ReferencedAssemblies.Add(appFile)
                    End If
                Next
            End If

            'Caricamento sorgente e compilazione
            Dim provider As VBCodeProvider
            provider = New VBCodeProvider()

            ' strCode is compiled as a single source; warnings are skipped in the loop below, and
            ' only errors stop the load.
            Dim results As CodeDom.Compiler.CompilerResults = provider.CompileAssemblyFromSource(Prms, strCode)

            'Gestione Eventuli Errori
            Dim myError As CodeDom.Compiler.CompilerError
            For Each myError In results.Errors
                If Not myError.IsWarning Then
                    strError &= "Linea " & myError.Line.ToString & " colonna " & myError.Column & ": errore " & myError.ErrorNumber.ToString & " - " & myError.ErrorText & vbCrLf
                End If
            Next
            ' The message names Script_Error.LOG in AscDir; the file itself is written by the
            ' Catch below, which this throw reaches.
            If strError.Length > 0 Then
                strFileErrore = AscDir & "\Script_Error.LOG"
                Dim strMsg As String = vbCrLf & "ATTENZIONE" & vbCrLf & "Il messaggio di errore è stato salvato nel file: " & strFileErrore
                Throw New NTSException(Tr(Me, 127791222112500000, "BE__FRWK.MakeScript: Errori in fase di compilazione script '|" & strFileScript & "|': " & vbCrLf & "|" & strError & strMsg & "|"))
            End If

            'Istanziazione classe
            Dim o As Object = Nothing
            ' Reached only when there are no compile errors. If CompiledAssembly were Nothing, the
            ' method would still return True with oScript Nothing.
            If Not results.Errors.HasErrors And Not results.CompiledAssembly Is Nothing Then

                ' In the compiled path the class name is used exactly as passed, with no
                ' "SytaVan." prefix, unlike the DLL path.
                o = results.CompiledAssembly.GetType(strNomeClasse)
                Try
                    If Not o Is Nothing Then
                        ' Same run-time conversion to INT__SCRIPT as in the DLL path, so a
                        ' compiled class must implement the interface.
                        oScript = Activator.CreateInstance(o)
                    Else
                        Throw New NTSException(Tr(Me, 127791222112656250, "BE__FRWK.MakeScript: nel file di script '|" & strFileScript & "|' non è stata trovata la classe '|" & strNomeClasse & "|'"))
                    End If
                Catch ex As Exception
                    Throw New NTSException(Tr(Me, 127791222112812500, "BE__FRWK.MakeScript: Errori in fase di attivazione script '|" & strFileScript & "|': " & vbCrLf & "|" & ex.Message & "|"))
                End Try

            End If

            Return True

        Catch ex As Exception
            ' Writes the log and rethrows. Even when writing the log fails, the exception handed
            ' to GestError is the original ex.
            Try
                'Scrive il messaggio di errore nel file Script_Error.LOG
                If Not strCode = "" Then
                    Dim codes As String() = strCode.Replace(vbCrLf, vbNullChar).Split(vbNullChar)

                    Dim builder As StringBuilder = New StringBuilder()
                    For i As Integer = 0 To codes.Length - 1
                        builder.AppendLine((i + 1).ToString().PadRight(10) & ": " & codes(i))
                    Next
                    strCode = builder.ToString()

                End If
                strFileErrore = AscDir & "\Script_Error.LOG"
                ' The log is replaced on every failure, so it holds only the latest error.
                If System.IO.File.Exists(strFileErrore) Then System.IO.File.Delete(strFileErrore)
                Dim sw As StreamWriter = New StreamWriter(strFileErrore, False)
                sw.Write("ERROR:") : sw.WriteLine() : sw.WriteLine()
                ' strError holds only compiler errors. For parse, DLL or activation failures the
                ' ERROR section is empty and the cause appears only in the exception.
                sw.Write(strError) : sw.WriteLine()
                sw.WriteLine()
                sw.Write("CODE:") : sw.WriteLine()
                sw.WriteLine()
                sw.Write(strCode)
                sw.Flush()
                sw.Close()
                ' GestError receives the numbered code text as its third argument.
                Throw New NTSException(CLN__STD.GestError(ex, Me, strCode, InfoError, "", False))
            Catch e As Exception
                Throw New NTSException(CLN__STD.GestError(ex, Me, strCode, InfoError, "", False))
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Built from CmbDir rather than ImgDir: a CmbDir of "C:\cmb" gives "C:\cmb\BNImages".
    ''' </summary>
    Public ReadOnly Property ChildImageDir() As String
        Get
            'Elab 3.6.WEBSVC
            Return strCmbDir & "\BNImages"
        End Get
    End Property
#End Region

#Region " Tipo programma "
    ''' <summary>
    ''' Members take the Integer values 0 to 3 that nTipoProgr stores; Winfowm, 0, is the default.
    ''' </summary>
    Public Enum TIPOPROGR
        Winfowm
        WebForm
        Servizio
        Altro
    End Enum
    ''' <summary>
    ''' Kept as an Integer and cast back to TIPOPROGR in the getter; it starts as Winfowm.
    ''' </summary>
    Private nTipoProgr As Integer = TIPOPROGR.Winfowm
    Public Property TipoProgramma() As TIPOPROGR
        Get
            Return CType(nTipoProgr, TIPOPROGR)
        End Get
        Set(ByVal Value As TIPOPROGR)
            nTipoProgr = Value

        End Set
    End Property
#End Region

End Class
