Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer of the password change (FRM__CHGP): the operator logged in (oApp.User.Nome)
''' changes his own password in OPERAT, through CLD__MENU (the login's data class).
''' </summary>
Public Class CLE__CHGP
    Inherits CLE__BASN

    Public oCldChgp As CLD__MENU
    ''' <summary>The operator whose password is changed (the one logged in).</summary>
    Public strOpNome As String = ""
    ''' <summary>True when the password has expired (the login's renewal): the old one is not asked again.</summary>
    Public bTentativi As Boolean = False

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BD__MENU"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldChgp = CType(ocldBase, CLD__MENU)
        Return True
    End Function

    ''' <summary>
    ''' Reads the operator logged in: strDescOpe is his name and description, bTentativi tells
    ''' whether his password has expired (then the old password is not asked again).
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByRef strDescOpe As String, ByRef bTentativi As Boolean) As Boolean
        Dim dttOp As DataTable = Nothing
        Try
            strDittaCorrente = strDitta
            strOpNome = oApp.User.Nome
            If strOpNome.Trim = "" OrElse Not oCldChgp.RitornaDatiNuovoOperatore(strOpNome, dttOp) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Operatore |" & strOpNome & "| inesistente.")))
                Return False
            End If
            With dttOp.Rows(0)
                strDescOpe = NTSCStr(!opnome).Trim
                If NTSCStr(!opdescont).Trim <> "" Then strDescOpe &= " - " & NTSCStr(!opdescont).Trim
                If IsDBNull(!opdatscad) Then
                    Me.bTentativi = False
                Else
                    Me.bTentativi = NTSCDate(!opdatscad) < Date.Now
                End If
            End With
            bTentativi = Me.bTentativi
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Changes the password: the old one must be right (unless expired), the new one not empty,
    ''' not the old one, complex when the PwdComplessa option asks it, and confirmed. iCtrl gives
    ''' the field at fault (1 old, 2 new, 3 confirm). The new expiry follows GiorniScadPwd (0: none).
    ''' </summary>
    Public Overridable Function FileCambia(ByVal strPwdOld As String, ByVal strPwdNew As String, ByVal strPwdConf As String, ByRef iCtrl As Integer) As Boolean
        Dim strDb As String = "", strGruppo As String = "", nLingua As Integer = 0, strUserDb As String = "", strPwdDb As String = "", nCodGruppo As Integer = 0
        Dim bComplessa As Boolean
        Try
            iCtrl = 0
            If Not bTentativi Then
                If oCldChgp.CheckOperatore(strOpNome, strPwdOld, strDb, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo) = -1 Then
                    iCtrl = 1
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "La password esistente non è corretta.")))
                    Return False
                End If
            End If
            If strPwdNew.Trim = "" Then
                iCtrl = 2
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Indicare la nuova password.")))
                Return False
            End If
            bComplessa = NTSCInt(oCldChgp.GetSettingBus("OPZIONI", ".", ".", "PwdComplessa", "0", " ", "0")) <> 0
            If (bComplessa AndAlso strPwdNew = strPwdOld) OrElse (Not bComplessa AndAlso strPwdNew.ToUpper = strPwdOld.ToUpper) Then
                iCtrl = 2
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "La nuova password deve essere diversa da quella esistente.")))
                Return False
            End If
            If bComplessa AndAlso Not PwdComplessa(strPwdNew) Then
                iCtrl = 2
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "La nuova password deve avere almeno 8 caratteri, con maiuscole, minuscole e cifre.")))
                Return False
            End If
            If (bComplessa AndAlso strPwdConf <> strPwdNew) OrElse (Not bComplessa AndAlso strPwdConf.ToUpper <> strPwdNew.ToUpper) Then
                iCtrl = 3
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "La conferma non coincide con la nuova password.")))
                Return False
            End If

            oCldChgp.SaveOperatorePwd(strOpNome, strPwdNew, NTSCInt(oCldChgp.GetSettingBus("OPZIONI", ".", ".", "GiorniScadPwd", "0", " ", "0")))
            oApp.User.Pwd = strPwdNew
            bTentativi = False
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Password modificata.")))
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>At least 8 characters, with an upper case letter, a lower case letter and a digit.</summary>
    Public Overridable Function PwdComplessa(ByVal strPwd As String) As Boolean
        If strPwd.Length < 8 Then Return False
        Dim bMai As Boolean = False, bMin As Boolean = False, bCif As Boolean = False
        For Each c As Char In strPwd
            If Char.IsUpper(c) Then bMai = True
            If Char.IsLower(c) Then bMin = True
            If Char.IsDigit(c) Then bCif = True
        Next
        Return bMai AndAlso bMin AndAlso bCif
    End Function
End Class
