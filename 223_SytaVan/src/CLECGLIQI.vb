' Holds the state and the entry points for printing the VAT settlement (the log header written by
' LogWrite reads "STAMPA LIQUIDAZIONE IVA"). Init must run first: it sets oCldLiqi, the data-layer
' object that every other method uses for its database reads. The methods either wrap a single
' oCldLiqi call or add a small check on the rows it returns, such as the group-company test or the
' NREC count. The many public fields carry amounts, flags and tables that callers read and write
' directly between these calls. Every method handles an exception the same way: GestErrorCallThrow
' decides whether to rethrow it as an NTSException or to raise it as a remote event and return
' normally.
Imports System.IO
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common
Imports SytaVan.CLDCGLIQI

Partial Public Class CLECGLIQI
    Inherits CLE__BASN

#Region "Dichiarazioni"

    ''' <summary>
    ''' Backing fields for the read-only Moduli properties. They are set only by these initialisers,
    ''' so the properties return 1, 1024 and zeros.
    ''' </summary>
    Private Moduli_P As Integer = 1
    Private ModuliExt_P As Integer = 1024
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    '301007
    '240908
    Public oCldLiqi As CLDCGLIQI
    '240908

    '170406
    Public dCredebpre As Decimal = 0
    ''' <summary>
    ''' Public amounts that start at zero. Because they are plain fields, any caller can overwrite
    ''' them, so code reading them depends on who set them last.
    ''' </summary>
    Public dCrivacomp As Decimal = 0
    Public dCrcompus As Decimal = 0
    Public dCrivaCut As Decimal = 0
    Public dSaldoiva As Decimal = 0
    Public dAcdicembre As Decimal = 0
    Public dCrediva As Decimal = 0
    Public dInteressi As Decimal = 0
    Public dCredaimp As Decimal = 0
    Public strDescredaimp As String = ""
    Public dCredmarglob As Decimal = 0
    Public dImponcorvent As Decimal = 0
    Public dImposcorvent As Decimal = 0
    '170406

    '250706
    Public dTotIvadov As Decimal = 0
    Public dTotIvasplit As Decimal = 0
    Public dTotImponIvasplit As Decimal = 0
    Public dTotivaded As Decimal = 0
    Public dTotivadovNI As Decimal = 0
    Public dTotivadedNI As Decimal = 0
    Public dTotivaindes As Decimal = 0
    Public dTotivaindesNI As Decimal = 0
    Public dIvaVersata As Decimal = 0

    ''' <summary>
    ''' Kept apart from the period totals above.
    ''' </summary>
    Public dDebNonVersLiqPrec As Decimal = 0
    Public dCredVersLiqPrec As Decimal = 0

    ''' <summary>
    ''' More zero-initialised decimals.
    ''' </summary>
    Public dRimbann As Decimal = 0
    Public dRimbinfran As Decimal = 0
    Public dTotivsosp As Decimal = 0
    Public dTotivincs As Decimal = 0
    Public dTotivsospacq As Decimal = 0
    Public dTotivincsacq As Decimal = 0
    Public dIvaCompensaz As Decimal = 0
    Public dTotimpatt As Decimal = 0
    Public dTotimpattIC As Decimal = 0 'Imponibili per iva ad esigibilità differita delle cessioni prodotto e vendite al dettaglio
    Public dTotimppas As Decimal = 0
    Public dTotimppasIC As Decimal = 0 'Imponibili per iva ad esigibilità differita degli acquisti
    Public dTotIVADeb As Decimal = 0
    '250706

    '040208
    Public dTotivadetr As Decimal = 0
    '040208

    '180509
    Public dCredspeciali As Decimal = 0
    Public strColor As String = ""
    '180509

    '220510
    Public str74Ter As String = ""
    Public dCredcosto74tprec As Decimal = 0
    Public dCredcosto74t As Decimal = 0
    '220510

    '120211
    Public d74TerBaseImpLorda As Decimal = 0
    Public d74TerBaseImpNetta As Decimal = 0
    Public d74TerIva As Decimal = 0
    Public d74TerBaseImpLordax As Decimal = 0
    Public d74TerBaseImpNettax As Decimal = 0
    Public d74TerIvax As Decimal = 0
    ''' <summary>
    ''' Created together with the object, so dtt74Ter is never Nothing. It starts with no columns
    ''' until something fills it.
    ''' </summary>
    Public dtt74Ter As New DataTable
    '120211


    Public lIILiqiva As Integer = 0
    Public lIIRegriep As Integer = 0
    Public lIITTProvent As Integer = 0
    Public lIITTIncsosp As Integer = 0 '120103
    Public lIITrapiva As Integer = 0 '131205
    Public lIITtliqusat As Integer = 0 '220609
    Public lIITrapiva2 As Integer = 0 '250817

    ''' <summary>
    ''' Company code and period selection, all empty or zero until a caller assigns them.
    ''' </summary>
    Public strDitta As String = ""
    Public strMentriinput As String = ""

    Public strProdef As String = ""
    Public nPeriodo As Integer = 0
    Public nAnno As Integer = 0

    ''' <summary>
    ''' Defaults to False, so code reading it before assignment sees no register.
    ''' </summary>
    Public bRegriep As Boolean = False

    ''' <summary>
    ''' Declared as a Const, so it belongs to the type and can be used without an instance.
    ''' </summary>
    Public Const ACCONTODICEMBRE As Integer = 13

    Public strCalcacc12 As String = "" '220609

    Public strIvagrup As String = "" '090710
    Public strCodditcg As String = ""
    Public strDtinivgr As String = ""
    Public strDtfiivgr As String = ""

    Public dCredCompDaAnno As Decimal = 0 '120110
    Public dIvaNoLiquiSiReg As Decimal = 0 '070912
    Public dIvaSiLiquiNoReg As Decimal = 0 '070912
    ''' <summary>
    ''' These have no initialiser and therefore take the language default of 0 (or Nothing for the
    ''' strings below).
    ''' </summary>
    Public dedPercesen As Decimal '120913
    Public dNewaliqesen As Decimal '120913

    Public dTotivaindesProv As Decimal '121013
    Public strProrata As String '081217
    Public strVentilazione As String '141117
    Public strAgric As String '180918
    Public bIvaDiCassa As Boolean = False '120719
    Public bIvaCassaRilevatutto As Boolean = False '170919
    Public nLcodatti As Integer = 0 '300120
    Public strMentri As String = ""
    Public strSezliqriep As String = ""
    Public strUtilcred As String = "" '060622
    Public lPgulrir As Integer = 0 '060622
    Public stredDatregini As String = ""
    Public stredDatregfin As String = "" '060622
    Public dPercint As Decimal = 0
    Public dPercintold As Decimal = 0
    Public strDtvarperint As String = ""
    Public dMinvivap As Decimal = 0 '260324
    Public dTotImponcorvent As Decimal = 0
    Public dTotImposcorvent As Decimal = 0
    Public strPnint As String = ""
    Public strMentriForm As String = ""

    ''' <summary>
    ''' Integer fields, both starting at zero.
    ''' </summary>
    Public lProgTtincsosp As Integer = 0 '180624
    Public lProgTtincsospIvaCassa As Integer = 0 '180624

    Public bIvaedintegr As Boolean '140724
    Public stredDtuliqi As String = "" '140724
    Public dedAccDicembre As Decimal = 0 '140724
    Public nEscomp As Integer = 0 '140724
    Public bSemplificata As Boolean = False
    Public nCodivaSemp As Integer = 0

    ''' <summary>
    ''' Strings without an initialiser start as Nothing, not as an empty string, so comparisons with
    ''' "" work in VB but method calls on them would fail.
    ''' </summary>
    Public strMargine As String '240628
    Public strMultatt As String '260628

    Public strTpliqi As String
    Public bTipoTpliqui As Boolean
    Public strCodditma As String

    ''' <summary>
    ''' Fields sharing the fmAlip_ prefix form one group of values, all starting at zero, False or
    ''' an empty string.
    ''' </summary>
    Public fmAlip_bBloccaCredComp As Boolean = False
    Public fmAlip_nCodatti As Integer = 0
    Public fmAlip_nAnno As Integer = 0
    Public fmAlip_nMese As Integer = 0
    Public fmAlip_glAlipVersdipe As Integer = 0
    Public fmAlip_glAlipVersazie As Integer = 0
    Public fmAlip_gnAnno As Integer = 0
    Public fmAlip_dCrediva As Decimal = 0
    Public fmAlip_dSaldoiva As Decimal = 0
    Public fmAlip_dCredebpre As Decimal = 0
    Public fmAlip_dCrcompus As Decimal = 0
    Public fmAlip_dResiduo As Decimal = 0
    Public fmAlip_dInteressi As Decimal = 0
    Public fmAlip_dAccontodic As Decimal = 0
    Public fmAlip_dPercint As Decimal = 0
    Public fmAlip_dCrivacompres As Decimal = 0
    Public fmAlip_dDiffCrivacut As Decimal = 0
    Public fmAlip_gdAlipVersimpo As Decimal = 0
    Public fmAlip_dCredaimp As Decimal = 0
    Public fmAlip_dIvadaVers As Decimal = 0
    Public fmAlip_strMentri As String = ""
    Public fmAlip_gstrAlipVersdata As String = ""
    Public fmAlip_gstrAlipVersazcr As String = ""
    ''' <summary>
    ''' Instantiated here, like the other DataTables and the DataSet in this region, so callers can
    ''' fill it without creating it first.
    ''' </summary>
    Public fmAlip_dttTablipe As New DataTable
    Public fmAlip_bCapog As Boolean = False

    ''' <summary>
    ''' The flag defaults to False; the table and the DataSet beside it exist from construction.
    ''' </summary>
    Public bGenRegErario As Boolean = False
    Public dttRegErario As New DataTable
    Public strNoGenRegErario As String = ""
    Public dttPecg As New DataTable
    Public dsCiva As New DataSet
#End Region

#Region "Property"

    ''' <summary>
    ''' These properties return the private backing values and expose no setter, so outside code
    ''' cannot change the module counts.
    ''' </summary>
    Public Overloads ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public Overloads ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public Overloads ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public Overloads ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public Overloads ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public Overloads ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

#End Region

#Region "Funzioni"

    ''' <summary>
    ''' Sets up the object in a fixed order: it declares the required database version, chooses the
    ''' data-layer name, runs the base initialisation, then takes the base data object as oCldLiqi
    ''' and initialises it. It returns True whatever MyBase.Init returns.
    ''' </summary>
    Public Overloads Overrides Function Init(ByRef App As CLE__APP, _
                                            ByRef oScriptEngine As INT__SCRIPT, _
                                            ByRef oCleLbmenu As Object, _
                                            ByVal strTabella As String, _
                                            ByVal bRemoting As Boolean, _
                                            ByVal strRemoteServer As String, _
                                            ByVal strRemotePort As String) As Boolean
        ' Called before MyBase.Init, so the requirement is recorded before base initialisation
        ' runs.
        SetDbVersionNeeded(21, 7) 'Prestazioni 
        ' Replaces the name only when it still holds the default "BD__BASE", so a name set earlier
        ' is kept. It runs before MyBase.Init so the base sees the replaced value.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDCGLIQI"

        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' An implicit narrowing conversion from the base data object. If ocldBase is not a
        ' CLDCGLIQI, this line throws InvalidCastException at run time.
        oCldLiqi = ocldBase

        ' oCldLiqi must be initialised with the application object before any other method here
        ' calls it.
        oCldLiqi.Init(oApp)

        Return True
    End Function

    ''' <summary>
    ''' Reads company data into one DataTable reused across lookups and cleared after each, so later
    ''' reads do not mix rows. It returns the register heading flag through strTipoIntestazRegistri
    ''' and the periodicity through strMentri.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByVal strDitta As String, _
                                ByRef strTipoIntestazRegistri As String, _
                                ByVal nAnno As Integer, _
                                ByRef strMentri As String) As Boolean

        Dim dttAnag As New DataTable

        Try

            oCldLiqi.ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dttAnag)
            dttAnag.Clear()

            oCldLiqi.ValCodiceDb(strDitta, strDitta, "ANADITAC", "S", "", dttAnag)
            ' Requires at least one ANADITAC row. With none, Rows(0) throws and the Catch block
            ' decides the outcome.
            strTipoIntestazRegistri = dttAnag.Rows(0).Item("ac_flintbol").ToString
            dttAnag.Clear()

            ' Fills strMentri through ByRef; the Boolean this call returns is not checked here.
            GetPeriodicita(strDitta, nAnno, strMentri)

            LeggiDatiDitta = True
        Catch Err As Exception
            ' When GestErrorCallThrow is True the error propagates as an NTSException. Otherwise
            ' it is sent as a remote event and the method returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))

                LeggiDatiDitta = False
            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes BSCGLIQI.log in oApp.Dir. "START" recreates the file with a header, "STOP" appends a
    ''' footer, and any other text is appended as a "--&gt; " line. The file is opened and closed on
    ''' every call, so entries are on disk even if the run stops later.
    ''' </summary>
    Overrides Function LogWrite(ByVal strMsg As String, ByVal bIncrementaCount As Boolean) As Boolean

        Dim User As System.IO.StreamWriter
        User = Nothing

        Dim objVersData As ProcessModule
        Dim strVersion As String = ""

        Try

            If strMsg = "START" Then
                ' Looks for a loaded module whose path contains BECGLIQI.DLL, ignoring case. If
                ' none matches, strVersion stays empty and the header ends with just "Versione ".
                For Each objVersData In Process.GetCurrentProcess.Modules
                    If objVersData.FileName.ToUpper.Contains("BECGLIQI.DLL") Then
                        Dim sUpdateLevel As String
                        sUpdateLevel = FileVersionInfo.GetVersionInfo(objVersData.FileName).ProductVersion 'lettura versione
                        strVersion = sUpdateLevel
                        Exit For
                    End If
                Next

                ' Append set to False truncates any previous log, so each START begins a fresh
                ' file.
                User = New System.IO.StreamWriter(oApp.Dir & "\" & "BSCGLIQI.log", False)

                User.WriteLine("--------------------------------------------------------------------")
                User.WriteLine("BECGLIQI " & "Versione " & strVersion)
                User.WriteLine("STAMPA LIQUIDAZIONE IVA")
                User.WriteLine("Operazione avviata il " & NTSCStr(Now))
                User.WriteLine("--------------------------------------------------------------------")

                ' Resets the counter so that entries are counted from this start.
                nCountLog = 0

            Else

                If strMsg = "STOP" Then

                    User = New System.IO.StreamWriter(oApp.Dir & "\" & "BSCGLIQI.log", True)

                    User.WriteLine("--------------------------------------------------------------------")
                    User.WriteLine("Operazione terminata il " & NTSCStr(Now))
                    User.WriteLine("--------------------------------------------------------------------")
                Else

                    User = New System.IO.StreamWriter(oApp.Dir & "\" & "BSCGLIQI.log", True)

                    ' Only messages flagged by the caller add to nCountLog. Unflagged messages are
                    ' written but not counted.
                    If bIncrementaCount Then nCountLog = nCountLog + 1

                    User.WriteLine("--> " & strMsg)

                End If

            End If

            ' Each branch above assigns User, so Flush and Close always act on an open writer.
            User.Flush()
            User.Close()

            LogWrite = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))

                LogWrite = False
            End If

        End Try

    End Function

    ''' <summary>
    ''' Thin wrapper over the data layer. If the error is raised as an event instead of thrown,
    ''' nothing is assigned and the function returns False.
    ''' </summary>
    Public Overridable Function GetPeriodicita(ByVal strDitta As String, _
                                             ByVal nAnno As Integer, _
                                             ByRef strMentri As String) As Boolean
        Try
            GetPeriodicita = oCldLiqi.GetPeriodicita(strDitta, nAnno, strMentri)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))

            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads the yearly VAT data row for the company. If bIvaDiGruppo is set, it also checks that
    ''' the company is its own group parent and that strDatini lies inside the group period. On each
    ''' failure it raises a translated message as a remote event and returns False.
    ''' </summary>
    Public Overridable Function GetAnazivaAndTestIvaGruppo(ByVal strDitta As String, _
                                                        ByVal nAnno As Integer, _
                                                        ByVal strDatini As String, _
                                                        ByVal strDatfin As String, _
                                                        ByVal bIvaDiGruppo As Boolean, _
                                                        ByRef dttAnaziva As DataTable) As Boolean
        '990407
        Try

            ' The year is passed as text in the first argument and the company code in the second.
            oCldLiqi.ValCodiceDb(nAnno.ToString, strDitta, "ANAZIVA", "N", "", dttAnaziva)

            ' An empty result means the group check cannot be made, so the method stops before any
            ' Rows(0) access.
            If dttAnaziva.Rows.Count = 0 Then

                'Non è stato possibile determinare se la ditta per cui è stata chiesta l'elaborazione è una capogruppo! 
                'Non è stato trovato nessun record nei 'dati IVA per anno' nell'anagrafica ditta per l'anno |" + nAnno.ToString + "|"

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128304365478481000, "Non è stato possibile determinare se la ditta per cui è stata chiesta l'elaborazione è una capogruppo!" & vbCrLf & "Non è stato trovato nessun record nei 'dati IVA per anno' nell'anagrafica ditta per l'anno |" + nAnno.ToString + "|")))

                GetAnazivaAndTestIvaGruppo = False
                Exit Function

            End If

            If bIvaDiGruppo Then

                ' Only the first row is checked. NTSCStr turns the column value into text before
                ' it is compared with strDitta.
                If NTSCStr(dttAnaziva.Rows(0).Item("ai_codditcg")) <> strDitta Then

                    'La ditta selezionata non è una capogruppo. Il codice ditta capogruppo deve essere uguale al codice ditta! 
                    'Controllate in anagrafica ditta, in 'dati IVA per anno', per l'anno |" + nAnno.ToString + "|

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128304368267605000, "La ditta selezionata non è una capogruppo. Il codice ditta capogruppo deve essere uguale al codice ditta!" & vbCrLf & "Controllate in anagrafica ditta, in 'dati IVA per anno', per l'anno |" + nAnno.ToString + "|")))

                    GetAnazivaAndTestIvaGruppo = False

                    Exit Function

                End If

                ' Uses Or, so both date comparisons are evaluated. A start date equal to
                ' ai_dtinivgr or ai_dtfiivgr passes, because only a date strictly before the first
                ' or strictly after the second is rejected.
                If NTSCDate(strDatini) < NTSCDate(dttAnaziva.Rows(0).Item("ai_dtinivgr")) Or _
                    NTSCDate(strDatini) > NTSCDate(dttAnaziva.Rows(0).Item("ai_dtfiivgr")) Then

                    'La ditta selezionata è una capogruppo, ma la data di inizio liquidazione non è compresa nelle date di inizio/fine liquidazione di gruppo
                    'Controllate in anagrafica ditta, in 'dati IVA per anno', per l'anno |" + nAnno.ToString + "|

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128304368457925000, "La ditta selezionata è una capogruppo, ma la data di inizio liquidazione non è compresa nelle date di inizio/fine liquidazione di gruppo" & vbCrLf & "Controllate in anagrafica ditta, in 'dati IVA per anno', per l'anno |" + nAnno.ToString + "|")))

                    GetAnazivaAndTestIvaGruppo = False
                    Exit Function


                End If

            End If

            GetAnazivaAndTestIvaGruppo = True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

    Public Overridable Function LiquiSuRegriep(ByVal strDitta As String, _
                                    ByVal nAnno As Integer, _
                                    ByVal strMentri As String) As Boolean
        Try
            LiquiSuRegriep = oCldLiqi.LiquiSuRegriep(strDitta, nAnno, strMentri)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Produces the register number and the next page to print. With no row it keeps the defaults
    ''' of register 1 and page 0. With a row whose tb_unumpag is 12, it returns that row's
    ''' tb_unumreg and page 13.
    ''' </summary>
    Public Overridable Function GetNumregNumpagStampa(ByVal strDitta As String, _
                                               ByVal nAnno As Integer, _
                                               ByVal strTipreg As String, _
                                               ByRef nRegiva As Integer, _
                                               ByRef nNumpag As Integer) As Boolean
        '190407
        Dim dttTabduri As New DataTable

        Try
            nRegiva = 1 'Valore di default prima assegnazione
            nNumpag = 0

            ' Only the first row returned is used, so the order chosen by the data layer decides
            ' which register is taken.
            oCldLiqi.GetFirstNumregTabduri(strDitta, nAnno, strTipreg, dttTabduri)

            If dttTabduri.Rows.Count > 0 Then
                nRegiva = NTSCInt(dttTabduri.Rows(0).Item("tb_unumreg"))
                nNumpag = NTSCInt(dttTabduri.Rows(0).Item("tb_unumpag")) + 1
            End If

            ' Clearing the local table releases its rows, since the results are already copied
            ' into the ByRef parameters.
            dttTabduri.Clear()

            GetNumregNumpagStampa = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Asks the data layer with a fixed argument of 0 and returns its integer unchanged.
    ''' </summary>
    Public Overridable Function TrovaNdec() As Integer
        '201008
        Try
            TrovaNdec = oCldLiqi.TrovaNdec(0)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))

            End If
        End Try

    End Function

    ''' <summary>
    ''' Overload for callers that do not deal with cash-basis VAT: it forwards with bIvaCassa set to
    ''' False.
    ''' </summary>
    Public Overridable Function TTIncsospHasRecord(ByVal strDitta As String, _
                                                ByVal lIITTIncsosp As Integer, _
                                                 ByVal bAcquisti As Boolean) As Boolean '120103
        Try
            TTIncsospHasRecord = TTIncsospHasRecord(strDitta, lIITTIncsosp, bAcquisti, False)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Packs the arguments in parameter order so a custom override can receive them. If none
    ''' handles the call, the data layer answers.
    ''' </summary>
    Public Overridable Function TTIncsospHasRecord(ByVal strDitta As String, _
                                                  ByVal lIITTIncsosp As Integer, _
                                                  ByVal bAcquisti As Boolean, _
                                                  ByVal bIvaCassa As Boolean) As Boolean '120103
        Try
            Dim oEvent As Object = Nothing
            Dim oArgs = New System.Collections.ArrayList(New Object() {strDitta, lIITTIncsosp, bAcquisti, bIvaCassa})

            ' When a custom function handles the call, its result in oEvent is converted to
            ' Boolean and returned, and the data layer is skipped.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), oArgs, oEvent) = True Then
                Return CType(oEvent, Boolean)

            End If

            TTIncsospHasRecord = oCldLiqi.TTIncsospHasRecord(strDitta, lIITTIncsosp, bAcquisti, bIvaCassa)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Forwards the check straight to the data layer. If the error is raised as an event, the
    ''' function returns False.
    ''' </summary>
    Public Overridable Function TTProventHasRecord(ByVal strDitta As String, _
                               ByVal lIITTProvent As Integer) As Boolean
        Try
            TTProventHasRecord = oCldLiqi.TTProventHasRecord(strDitta, lIITTProvent)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True only if some row's NREC count is above 1. For counts 1 and 1 the result is
    ''' False; for counts 1 and 3 it is True. If the data-layer call itself returns False, the rows
    ''' are not examined.
    ''' </summary>
    Public Overridable Function RegriepHasRecord(ByVal strDitta As String, _
                                      ByVal strlIIregriep As String) As Boolean
        Dim dttTempRegriep As New DataTable
        Dim i As Integer = 0

        Try
            If Not oCldLiqi.RegriepHasRecord(strDitta, strlIIregriep, dttTempRegriep) Then
                RegriepHasRecord = False
                Exit Function
            End If


            ' Stops at the first row over 1, clearing the table before returning, so later rows
            ' are never read.
            For i = 0 To dttTempRegriep.Rows.Count - 1

                If NTSCInt(dttTempRegriep.Rows(i).Item("NREC")) > 1 Then
                    dttTempRegriep.Clear()
                    Return True
                End If
            Next

            dttTempRegriep.Clear()
            RegriepHasRecord = False
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If
        End Try


    End Function

#End Region

End Class
