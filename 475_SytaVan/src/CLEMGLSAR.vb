Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Entity of the article lists read from a terminal (tablsar/listsar, data class CLDMGLSAR in
''' 028), as the terminal file settings window FRMMGTERM uses it: the layouts of the terminal file
''' (regprop rows under rp_liv1 = the program, rp_liv2 = strTermKey: "Terminale" the default one,
''' "Terminale_name" the others), listed, checked and deleted through the data class, and the
''' settings of one layout read into the strTerm*/bTerm*/nTerm* fields by TerminaleLeggiCheck.
''' The window writes them back with CLE__MENU.SaveSettingBus under strTermPrgOwner/strTermKey.
''' </summary>
Public Class CLEMGLSAR
    Inherits CLE__BASN

    Public oCldLsar As CLDMGLSAR

    ''' <summary>The program whose terminal file is set (rp_liv1) and the layout (rp_liv2).</summary>
    Public strTermPrgOwner As String = ""
    Public strTermKey As String = "Terminale"

    ''' <summary>The settings of the layout, as TerminaleLeggiCheck read them.</summary>
    Public bTermExecute As Boolean = False
    Public strTermCommand As String = ""
    Public bTermSilent As Boolean = False
    Public strTermFileName As String = ""
    Public bTermDeleteAfter As Boolean = False
    Public bTermIgnoreFirstRow As Boolean = False
    Public bTermShowLogErr As Boolean = False
    Public strTermFileType As String = "S"
    Public strTermFieldSep As String = ";"
    Public strTermDecimalSep As String = ","
    Public strTermTipoArt As String = "C"
    Public bTermUbic As Boolean = False
    Public bTermLotto As Boolean = False
    Public bTermFase As Boolean = False
    Public bTermCom As Boolean = False
    Public bTermMatr As Boolean = False
    Public bTermEsis As Boolean = False
    Public nTermCodartPos As Integer = 0
    Public nTermFasePos As Integer = 0
    Public nTermComPos As Integer = 0
    Public nTermLottoPos As Integer = 0
    Public nTermUbicPos As Integer = 0
    Public nTermMatrPos As Integer = 0
    Public nTermEsisPos As Integer = 0
    Public nTermCodartStart As Integer = 0
    Public nTermFaseStart As Integer = 0
    Public nTermComStart As Integer = 0
    Public nTermLottoStart As Integer = 0
    Public nTermUbicStart As Integer = 0
    Public nTermMatrStart As Integer = 0
    Public nTermEsisStart As Integer = 0
    Public nTermCodartStop As Integer = 0
    Public nTermFaseStop As Integer = 0
    Public nTermComStop As Integer = 0
    Public nTermLottoStop As Integer = 0
    Public nTermUbicStop As Integer = 0
    Public nTermMatrStop As Integer = 0
    Public nTermEsisStop As Integer = 0
    Public nTermDivEsis As Integer = 1

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                   ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGLSAR"
        If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
        oCldLsar = CType(ocldBase, CLDMGLSAR)
        strDittaCorrente = oApp.Ditta
        Return True
    End Function

    ''' <summary>The layouts other than the default one (rp_liv2), in dttOut.</summary>
    Public Overridable Function GetImpostazioniFile(ByRef dttOut As DataTable) As Boolean
        Try
            Return oCldLsar.GetImpostazioniFile(dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

    ''' <summary>Whether a layout named strNome (case ignored) is stored already.</summary>
    Public Overridable Function ImpostazioneFileGiaEsistente(ByVal strNome As String) As Boolean
        Try
            Return oCldLsar.ImpostazioneFileGiaEsistente(strNome)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

    ''' <summary>Deletes the layout strKey with its settings; the default layout is never deleted.</summary>
    Public Overridable Function DeleteImpostazioniFile(ByVal strKey As String) As Boolean
        Try
            If NTSCStr(strKey).Trim.ToLower = "terminale" OrElse NTSCStr(strKey).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Il layout '(Predefinito)' non può essere eliminato.")))
                Return False
            End If
            If Not oCldLsar.DeleteImpostazioniFile(strKey) Then Return False
            If strTermKey.ToLower = strKey.ToLower Then strTermKey = "Terminale"
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the settings of layout strTermKey ("Terminale" when none) of the terminal file of
    ''' program strNomProg, which becomes strTermPrgOwner. False, with the reason raised as an event,
    ''' when no program is named.
    ''' </summary>
    Public Overridable Function TerminaleLeggiCheck(ByVal strNomProg As String) As Boolean
        Try
            If NTSCStr(strNomProg).Trim = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "File terminale: programma per il quale leggere le impostazioni non indicato.")))
                Return False
            End If
            strTermPrgOwner = strNomProg.Trim
            If NTSCStr(strTermKey).Trim = "" Then strTermKey = "Terminale"

            bTermExecute = Flag("TermExecute")
            strTermCommand = Valore("TermCommand", "")
            bTermSilent = Flag("TermSilent")
            strTermFileName = Valore("TermFileName", "")
            bTermDeleteAfter = Flag("TermDeleteAfter")
            bTermIgnoreFirstRow = Flag("TermIgnoreFirstRow")
            bTermShowLogErr = Flag("TermShowLogErr")
            strTermFileType = Valore("TermFileType", "S")
            strTermFieldSep = Valore("TermFieldSep", ";")
            strTermDecimalSep = Valore("TermDecimalSep", ",")
            strTermTipoArt = Valore("TermTipoArt", "C")
            bTermUbic = Flag("TermUbic")
            bTermLotto = Flag("TermLotto")
            bTermFase = Flag("TermFase")
            bTermCom = Flag("TermCom")
            bTermMatr = Flag("TermMatr")
            bTermEsis = Flag("TermEsis")

            nTermCodartPos = Numero("TermCodartPos", 0)
            nTermFasePos = Numero("TermFasePos", 0)
            nTermComPos = Numero("TermComPos", 0)
            nTermLottoPos = Numero("TermLottoPos", 0)
            nTermUbicPos = Numero("TermUbicPos", 0)
            nTermMatrPos = Numero("TermMatrPos", 0)
            nTermEsisPos = Numero("TermEsisPos", 0)
            nTermCodartStart = Numero("TermCodartStart", 0)
            nTermFaseStart = Numero("TermFaseStart", 0)
            nTermComStart = Numero("TermComStart", 0)
            nTermLottoStart = Numero("TermLottoStart", 0)
            nTermUbicStart = Numero("TermUbicStart", 0)
            nTermMatrStart = Numero("TermMatrStart", 0)
            nTermEsisStart = Numero("TermEsisStart", 0)
            nTermCodartStop = Numero("TermCodartStop", 0)
            nTermFaseStop = Numero("TermFaseStop", 0)
            nTermComStop = Numero("TermComStop", 0)
            nTermLottoStop = Numero("TermLottoStop", 0)
            nTermUbicStop = Numero("TermUbicStop", 0)
            nTermMatrStop = Numero("TermMatrStop", 0)
            nTermEsisStop = Numero("TermEsisStop", 0)
            ' The stock read is divided by this: never below 1.
            nTermDivEsis = Math.Max(1, Numero("TermDivEsis", 1))
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
            Return False
        End Try
    End Function

    Protected Overridable Function Valore(ByVal strNomprop As String, ByVal strDefault As String) As String
        Return ocldBase.GetSettingBus(strTermPrgOwner, strTermKey, ".", strNomprop, strDefault, " ", strDefault)
    End Function

    ''' <summary>A flag stored as "-1"/"0" (or "S"/"N").</summary>
    Protected Overridable Function Flag(ByVal strNomprop As String) As Boolean
        Dim strVal As String = Valore(strNomprop, "0").Trim.ToUpper
        Return strVal = "S" OrElse NTSCInt(strVal) <> 0
    End Function

    Protected Overridable Function Numero(ByVal strNomprop As String, ByVal nDefault As Integer) As Integer
        Return NTSCInt(Valore(strNomprop, nDefault.ToString))
    End Function
End Class
