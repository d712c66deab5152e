' Business-layer class for the current company that, once initialised, hands most work to a
' CLDF4GEST data object, passing strDittaCorrente on the caller's behalf. Init must run before any
' other method, because it is the only place oCldGest is assigned. CheckTabanaz reads the company
' record and an optional destination record, then checks the required fields in a fixed order,
' with extra checks for the "CBI" extension. Each method uses the same error pattern: either
' rethrow as NTSException or raise a remote event and return the function's default value. The
' module values are fixed at construction and exposed read-only.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports SytaVan.CLN__STD

Partial Public Class CLEF4GEST
    Inherits CLE__BASN

    ''' <summary>
    ''' Same object as the inherited ocldBase, seen through its specific type. It is Nothing until
    ''' Init runs, so every delegating method below depends on Init having been called first.
    ''' </summary>
    Public oCldGest As CLDF4GEST
    Public bModuloCG As Boolean = False
    Public bModuloVE As Boolean = False
    Public bNew As Boolean = False
    Public lAbi As Integer = 0
    Public lCab As Integer = 0
    Public nCodbanc As Integer = 0
    Public lAbibon As Integer = 0
    Public lCabbon As Integer = 0
    ''' <summary>
    ''' Set by CheckTabanaz from RitornaDomicilioResidenza before the company data is read, so after
    ''' a check callers can see which value was passed to RitornaDatiDitta.
    ''' </summary>
    Public lDestsedel As Integer = 0
    Public strCaption As String = ""
    Public strBanc1 As String = ""
    Public strBanc2 As String = ""
    Public strCcbon As String = ""
    Public strPwd As String = ""
    ''' <summary>
    ''' Read once, when the instance is built, from the current thread's culture. A later change of
    ''' culture on the thread does not update it.
    ''' </summary>
    Public strSeparatoreDecimale As String = Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator

    'valori moduli dichiarati in CLEF4GEST
    Private Moduli_P As Integer = 0
    ''' <summary>
    ''' Of the six module values, this is the only one not zero. Nothing in this class assigns these
    ''' fields after their initialisers, so the properties below always return these starting
    ''' values.
    ''' </summary>
    Private ModuliExt_P As Integer = 16384
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Each of the six read-only properties returns its private backing field by assigning to the
    ''' property name, with no extra logic.
    ''' </summary>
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

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        ' Only the default data-layer name is replaced, so a name set beforehand by a subclass or
        ' caller is kept. The swap has to happen before MyBase.Init, because the next lines cast
        ' ocldBase to CLDF4GEST, and the cast fails if the base built another type.
        If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDF4GEST"

        ' The base Init result is ignored, so this method returns True whenever no exception
        ' escapes.
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldGest = CType(Me.ocldBase, CLDF4GEST)
        oCldGest.Init(Me.oApp)
        Return True
    End Function

    ''' <summary>
    ''' Puts a space after every character and then trims the result. For example, "ABC" builds "A B
    ''' C " and returns "A B C". Trim also removes leading spaces from the input: " AB" gives "A B".
    ''' </summary>
    Public Overridable Function AddSpaceSep(ByVal strTesto As String) As String
        Dim strRit As String = ""
        Dim nPos As Integer = 0
        Dim sStringa As String = ""
        Try
            ' Whitespace-only input skips the loop and returns "". Nothing input fails on .Trim
            ' and goes to the Catch. If the error is not rethrown, the result is still "".
            If strTesto.Trim <> "" Then
                For nPos = 0 To Len(strTesto) - 1
                    sStringa &= strTesto.Substring(nPos, 1) & " "
                Next
            End If
            strRit = sStringa.Trim
        Catch ex As Exception
            ' Shared error pattern. When GestErrorCallThrow is True, the exception is wrapped in
            ' NTSException and thrown to the caller. Otherwise it is raised as a remote event and
            ' execution continues, so the function returns whatever value it held, which is its
            ' type's default if nothing was assigned.
            If CLN__STD.GestErrorCallThrow = True Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally

        End Try
        Return strRit

    End Function

    Public Overridable Function AggNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Dim strLog As String = ""

        Try
            ' Calls the base data class's AggNuma for the current company, passing nAnno for both
            ' year arguments. The log text it fills in strLog is not used. If an exception is
            ' handled without rethrow, the function returns 0.
            AggNuma = CType(oCldGest, CLD__BASE).AggNuma(strDittaCorrente, strTipo, strSerie, nAnno, nAnno, True, True, strLog, Nothing)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow = True Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally

        End Try
        Return AggNuma

    End Function


    ''' <summary>
    ''' The data layer fills dsHlf4, which is passed ByRef, for the given year and month. The
    ''' Integer return value is never assigned, so callers always get 0 and must read the DataSet
    ''' instead.
    ''' </summary>
    Public Overridable Function ApriZoom(ByVal nAnno As Integer, ByVal nMese As Integer, ByRef dsHlf4 As DataSet) As Integer
        Try
            oCldGest.ApriZoom(strDittaCorrente, nAnno, nMese, dsHlf4)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow = True Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns True only when every required company field passes. At the first failure it raises a
    ''' remote event with a message that includes strEstensioneFile, and returns False. If an
    ''' exception is handled without rethrow, it also returns False.
    ''' </summary>
    Public Overridable Function CheckTabanaz(ByVal strEstensioneFile As String) As Boolean
        Dim bPersGiur As Boolean = False
        Dim bSocEstera As Boolean = False
        Dim strLUD As String = ""
        Dim strLDD As String = ""
        Dim strIdd As String = ""
        Dim strCDD As String = ""
        Dim strLN As String = ""
        Dim strPRN As String = ""
        Dim strINDD As String = ""

        Dim tbAzi As New DataTable
        Dim tbDest As New DataTable
        Dim tbEstra As New DataTable
        Try
            ' Fetched first because RitornaDatiDitta needs it to choose which destination record
            ' to load into tbDest.
            lDestsedel = oCldGest.RitornaDomicilioResidenza()
            ' A False result means there is no company record. Returning here also protects the
            ' tbAzi.Rows(0) reads below, which assume at least one row.
            If oCldGest.RitornaDatiDitta(strDittaCorrente, lDestsedel, bPersGiur, tbAzi, tbDest) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961983465542895, "Attenzione!" & vbCrLf & "Non esistono dati in 'Anagrafica Ditta'." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                Return False
            End If

            ' The destination row is optional. Without it the four strings stay "", and each
            ' address check below falls back to the matching company field.
            If tbDest.Rows.Count > 0 Then
                strLUD = NTSCStr(tbDest.Rows(0)("ul_locdest")).Trim
                strLDD = NTSCStr(tbDest.Rows(0)("ul_prodest")).Trim
                strIdd = NTSCStr(tbDest.Rows(0)("ul_inddest")).Trim
                strCDD = NTSCStr(tbDest.Rows(0)("ul_capdest")).Trim
            End If

            ' The tax code is checked before the name and address fields, so a bad code is
            ' reported ahead of any other missing data.
            If oApp.CheckCfpi(3, NTSCStr(tbAzi.Rows(0)("tb_azcodf"))) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961978845155025, "Attenzione!" & vbCrLf & "Il Codice Fiscale indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                Return False
            End If

            ' The value "G" selects the second block of checks (company name and address). Any
            ' other value selects the personal-data checks.
            If NTSCStr(tbAzi.Rows(0)("tb_azpersfg")) = "G" Then
                bSocEstera = True
            End If

            If bSocEstera = False Then
                If NTSCStr(tbAzi.Rows(0)("tb_azcognome")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961980822303870, "Attenzione!" & vbCrLf & "Il Cognome (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If NTSCStr(tbAzi.Rows(0)("tb_aznome")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961981301462655, "Attenzione!" & vbCrLf & "Il Nome (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If NTSCStr(tbAzi.Rows(0)("tb_datnasc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961981639751550, "Attenzione!" & vbCrLf & "La data di nascita (persona fisica) indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If NTSCStr(tbAzi.Rows(0)("tb_locnasc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961981917985695, "Attenzione!" & vbCrLf & "Il Comune/stato estero di nascita (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If NTSCStr(tbAzi.Rows(0)("tb_pronasc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961982141223360, "Attenzione!" & vbCrLf & "La provincia di nascita (persona fisica) indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                ' The check uses And, not AndAlso, so both sides are always evaluated, and it
                ' fails only when both values are empty. For example, ul_locdest "Roma" with an
                ' empty tb_azcitta passes.
                If strLUD = "" And NTSCStr(tbAzi.Rows(0)("tb_azcitta")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961987858874985, "Attenzione!" & vbCrLf & "Il comune di residenza (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strLDD = "" And NTSCStr(tbAzi.Rows(0)("tb_azprov")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961989106402560, "Attenzione!" & vbCrLf & "La provincia di residenza (persona fisica) indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strIdd = "" And NTSCStr(tbAzi.Rows(0)("tb_azindir")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961989915042210, "Attenzione!" & vbCrLf & "L'indirizzo di residenza (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strCDD = "" And NTSCStr(tbAzi.Rows(0)("tb_azcap")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961990741210035, "Attenzione!" & vbCrLf & "Il C.A.P. di residenza (persona fisica) indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
            Else
                ' Here only the company name is required from the company row. The address checks
                ' below follow the same either-source rule as the personal branch.
                If NTSCStr(tbAzi.Rows(0)("tb_azrags1")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961992804632655, "Attenzione!" & vbCrLf & "La Ragione sociale indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strLUD = "" And NTSCStr(tbAzi.Rows(0)("tb_azcitta")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961994998662150, "Attenzione!" & vbCrLf & "La città/località indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strLDD = "" And NTSCStr(tbAzi.Rows(0)("tb_azprov")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128961995683432775, "Attenzione!" & vbCrLf & "La provincia indicata in Anagrafica Ditta non è corretta." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strIdd = "" And NTSCStr(tbAzi.Rows(0)("tb_azindir")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962006889326880, "Attenzione!" & vbCrLf & "L'indirizzo indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
                If strCDD = "" And NTSCStr(tbAzi.Rows(0)("tb_azcap")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962007341221785, "Attenzione!" & vbCrLf & "Il C.A.P. indicato in Anagrafica Ditta non è corretto." & vbCrLf & "Generazione file |" & strEstensioneFile & "| e stampa modello non possibile.")))
                    Return False
                End If
            End If

            ' The comparison ignores case, so "cbi" also triggers these extra checks.
            If strEstensioneFile.ToUpper = "CBI" Then
                strLN = NTSCStr(tbAzi.Rows(0)("tb_azcitta")).Trim
                strPRN = NTSCStr(tbAzi.Rows(0)("tb_azprov")).Trim
                strINDD = NTSCStr(tbAzi.Rows(0)("tb_azindir")).Trim
                ' Unlike the earlier checks, a destination row replaces all three company values,
                ' even when its fields are empty. A destination row with an empty ul_locdest fails
                ' below even if tb_azcitta is filled.
                If tbDest.Rows.Count > 0 Then
                    strLN = NTSCStr(tbDest.Rows(0)("ul_locdest")).Trim
                    strPRN = NTSCStr(tbDest.Rows(0)("ul_prodest")).Trim
                    strINDD = NTSCStr(tbDest.Rows(0)("ul_inddest")).Trim
                End If
                If strLN = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962608486801620, "Attenzione!" & vbCrLf & "Non è stata indicata la città/località in 'Anagrafica ditta'." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If
                If strPRN = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962608863832870, "Attenzione!" & vbCrLf & "Non è stata indicata la provincia in 'Anagrafica ditta'." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If
                ' The province must also be recognised by the data layer's CheckComune, not just
                ' be non-empty.
                If oCldGest.CheckComune(strPRN) = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962610813832870, "Attenzione!" & vbCrLf & "La provincia in 'Anagrafica ditta' non è corretta." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If
                If strINDD = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962611873207870, "Attenzione!" & vbCrLf & "Non è stato indicato l'indirizzo in 'Anagrafica ditta'." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If

                ' This check is not trimmed, unlike the personal-branch check on the same field,
                ' so a value made only of spaces passes here.
                If NTSCStr(tbAzi.Rows(0)("tb_locnasc")) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962612631489120, "Attenzione!" & vbCrLf & "Non è presente il comune/stato estero di |" & IIf(bSocEstera = True, "costituzione ", "nascita ").ToString & "| in 'Anagrafica ditta'." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If

                ' A birth or founding province is required only when the tax code is not numeric.
                ' An all-digit tax code with an empty tb_pronasc passes this step.
                If Not IsNumeric(tbAzi.Rows(0)("tb_azcodf")) And NTSCStr(tbAzi.Rows(0)("tb_pronasc")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962614353676620, "Attenzione!" & vbCrLf & "La provincia di " & IIf(bSocEstera = True, "costituzione ", "nascita ").ToString & " indicata in 'Anagrafica ditta' non è corretta." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                    Return False
                End If

                ' strCittadinanza becomes "EE" only in the personal branch, and only when
                ' tb_azstanasc is something other than empty, "I", "IT" or "ITA". In the "G"
                ' branch it stays "".
                Dim strCittadinanza As String = ""
                If bSocEstera = False Then
                    Dim strStatonascita As String = NTSCStr(tbAzi.Rows(0)("tb_azstanasc")).Trim.ToUpper
                    If strStatonascita = "" OrElse strStatonascita = "I" OrElse strStatonascita = "IT" OrElse strStatonascita = "ITA" Then
                    Else
                        strCittadinanza = "EE"
                    End If
                End If
                ' When the value is not "EE" and a province is given, the company row's co_codcomu
                ' must not be null. For example, "IT" with province "MI" and a null co_codcomu
                ' fails.
                If strCittadinanza <> "EE" And NTSCStr(tbAzi.Rows(0)("tb_pronasc")).Trim <> "" Then
                    If tbAzi.Rows(0)("co_codcomu").Equals(DBNull.Value) = True Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962619613969240, "Attenzione!" & vbCrLf & "La provincia di " & IIf(bSocEstera = True, "costituzione ", "nascita ").ToString & " indicata in 'Anagrafica ditta' non è corretta." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                        Return False
                    End If
                End If
                ' The birth date is checked again for "CBI" without trimming, and only outside the
                ' "G" branch.
                If bSocEstera = False Then
                    If NTSCStr(tbAzi.Rows(0)("tb_datnasc")) = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128962621050062990, "Attenzione!" & vbCrLf & "La data di nascita indicata in 'Anagrafica ditta' non è corretta." & vbCrLf & "Generazione file CBI e stampa modello non possibile.")))
                        Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow = True Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            ' This runs on every exit, including each early Return and the handled-exception path,
            ' so all three local tables are cleared and disposed in every case.
            tbAzi.Clear()
            tbAzi.Dispose()
            tbDest.Clear()
            tbDest.Dispose()
            tbEstra.Clear()
            tbEstra.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' lProgrProposto is passed ByRef straight through, so the data layer can change the number the
    ''' caller proposed. If an exception is handled without rethrow, the result is False.
    ''' </summary>
    Public Overridable Function ControllaNumerazioni(ByRef lProgrProposto As Integer) As Boolean

        Try
            ControllaNumerazioni = oCldGest.ControllaNumerazioni(strDittaCorrente, lProgrProposto)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow = True Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally

        End Try
    End Function

End Class
