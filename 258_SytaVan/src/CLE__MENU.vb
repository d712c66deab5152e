Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Reflection

''' <summary>
''' The menu that the programs are given in their Init: it opens programs (RunChild) and hands on
''' to its CLD__MENU the options (GetSettingBus, SaveSettingBus ...), code checks and work table
''' instances that the programs ask it for. The start creates it after the login and Inits it on
''' the CLE__APP.
''' </summary>
Public Class CLE__MENU

#Region " Variabili "
    Private oApp_P As CLE__APP = Nothing
    Public oCldMenu As CLD__MENU = Nothing
    ''' <summary>The shared entity (CLELBMENU, part BELBMENU) that programs pass to their entities' Init; Init creates it.</summary>
    Public oCleComm As Object = Nothing
    ''' <summary>A value that a program leaves here for the one it opens.</summary>
    Public oParam As Object = Nothing
    Public bForzaFormX As Boolean = False
    Public bDaVb6SoloVb6 As Boolean = False
#End Region

#Region " Init "
    Public Overridable Function Init(ByRef App As CLE__APP) As Boolean
        oApp_P = App
        oCldMenu = New CLD__MENU
        oCldMenu.Init(App)
        App.oMenu = Me
        ' The global options that the files name, from their options for the company set (CLE__GVAR's other members keep their defaults).
        App.oGvar.strSconClCliDaList = GetSettingBus("OPZIONI", ".", ".", "SconClCliDaList", "N", " ", "N")
        App.oGvar.DeterminaBolliSuOperazEsenti = CBool(Val(GetSettingBus("OPZIONI", ".", ".", "DeterminaBolliSuOperazEsenti", "0", " ", "0")))
        ' The shared entity, late bound (BELBMENU.dll, SytaVan.CLELBMENU), Init on the same CLE__APP.
        Dim strErr As String = ""
        If Not NTSIstanziaDll(App.ServerDir, App.NetDir, "BNMENU", "BELBMENU", oCleComm, strErr) Then
            App.MsgBoxErr("Impossibile creare l'entità comune BELBMENU: " & strErr)
            Return False
        End If
        oCleComm.Init(App, Nothing, Nothing, "", False, "", "")
        Return True
    End Function

    Public ReadOnly Property App() As CLE__APP
        Get
            Return oApp_P
        End Get
    End Property

    Public ReadOnly Property oApp() As CLE__APP
        Get
            Return oApp_P
        End Get
    End Property
#End Region

#Region " Opzioni (regprop) "
    Public Overridable Function GetSettingBus(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strNomprop As String, _
                                              ByVal strDefault As String, Optional ByVal strIdut As String = " ", Optional ByVal strDefaultUt As String = "") As String
        Return oCldMenu.GetSettingBus(strLiv1, strLiv2, strLiv3, strNomprop, strDefault, strIdut, strDefaultUt)
    End Function

    Public Overridable Function SaveSettingBus(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strNomprop As String, _
                                               ByVal strValprop As String, Optional ByVal strIdut As String = " ", Optional ByVal oAttr1 As Object = Nothing, _
                                               Optional ByVal oAttr2 As Object = Nothing, Optional ByVal oAttr3 As Object = Nothing) As Boolean
        Return oCldMenu.SaveSettingBus(strLiv1, strLiv2, strLiv3, strNomprop, strValprop, strIdut, oAttr1, oAttr2, oAttr3)
    End Function

    Public Overridable Function GetSettingBusDitt(ByVal strDitta As String, ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, _
                                                  ByVal strNomprop As String, ByVal strDefault As String, Optional ByVal strIdut As String = " ", _
                                                  Optional ByVal strDefaultUt As String = "") As String
        Return oCldMenu.GetSettingBusDitt(strDitta, strLiv1, strLiv2, strLiv3, strNomprop, strDefault, strIdut, strDefaultUt)
    End Function

    Public Overridable Function SaveSettingBusDitt(ByVal strDitta As String, ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, _
                                                   ByVal strNomprop As String, ByVal strValprop As String, Optional ByVal strIdut As String = " ", _
                                                   Optional ByVal oAttr1 As Object = Nothing, Optional ByVal oAttr2 As Object = Nothing, _
                                                   Optional ByVal oAttr3 As Object = Nothing) As Boolean
        Return oCldMenu.SaveSettingBusDitt(strDitta, strLiv1, strLiv2, strLiv3, strNomprop, strValprop, strIdut, oAttr1, oAttr2, oAttr3)
    End Function
#End Region

#Region " Servizi del database "
    Public Overridable Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String, _
                                            Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing, _
                                            Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", _
                                            Optional ByVal strPar3 As String = "") As Boolean
        Return oCldMenu.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3)
    End Function

    Public Overridable Function GetTblInstId(ByVal strTabella As String, Optional ByVal bPar As Boolean = False) As Integer
        Return oCldMenu.GetTblInstId(strTabella, bPar)
    End Function

    Public Overridable Function ResetTblInstId(ByVal strTabella As String, Optional ByVal bPar As Boolean = False, Optional ByVal lInstId As Integer = 0) As Boolean
        Return oCldMenu.ResetTblInstId(strTabella, bPar, lInstId)
    End Function

    Public Overridable Function TrovaNdec(Optional ByVal nValuta As Integer = 0) As Integer
        Return oCldMenu.TrovaNdec(nValuta)
    End Function

    Public Overridable Function TrovaNdecSuPrzUn(Optional ByVal nValuta As Integer = 0) As Integer
        Return oCldMenu.TrovaNdecSuPrzUn(nValuta)
    End Function

    ''' <summary>Whether the entity of strNomeDll runs on a remote server (server and port given back).</summary>
    Public Overridable Function Remoting(ByVal strNomeDll As String, ByRef strRemoteServer As String, ByRef strRemotePort As String) As Boolean
        Return oCldMenu.Remoting(strNomeDll, Environment.MachineName, strRemoteServer, strRemotePort)
    End Function
#End Region

#Region " Moduli della ditta "
    ''' <summary>The module masks of the company, as CLE__APP.InitModuliAziendaDitta gave them (0 without a key).</summary>
    Public Overridable Function ModuliDittaDitt(ByVal strDitta As String) As Integer
        Return oApp_P.ActKey.ModuliAzienda
    End Function

    Public Overridable Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
        Return oApp_P.ActKey.ModuliExtAzienda
    End Function

    Public Overridable Function ModuliSupDittaDitt(ByVal strDitta As String) As Integer
        Return oApp_P.ActKey.ModuliSupAzienda
    End Function

    Public Overridable Function ModuliSupExtDittaDitt(ByVal strDitta As String) As Integer
        Return oApp_P.ActKey.ModuliSupExtAzienda
    End Function
#End Region

#Region " RunChild "
    ''' <summary>
    ''' Opens a program: the class SytaVan.strClasse of the part strAssembly (BNxxxxx.dll) in the
    ''' folder of the parts. Older calls name the program as server and class (BSxxxxx, CLSxxxxx)
    ''' with no assembly: they open BNxxxxx, FRMxxxxx. The program must pass CLE__APP.CanExecute;
    ''' then it is Init as the programs declare it (Menu, Param, Ditta) and shown: modal when
    ''' bModale, inside ctlContenitore when one is given. oParam (a CLE__CLDP) goes to the
    ''' program; without one, a strParam travels in a new CLE__CLDP. Whatever stops the program
    ''' is reported through App.MsgBoxErr and gives False. bNuovaIstanza and nIstanza are taken
    ''' for the callers: this menu keeps no list of open programs, so each call opens a new one.
    ''' </summary>
    Public Overridable Function RunChild(ByVal strNamespace As String, ByVal strClasse As String, ByVal strDescr As String, ByVal strDitta As String, _
                                         Optional ByVal strRemoteNamespace As String = "", Optional ByVal strAssembly As String = "", _
                                         Optional ByVal oParam As Object = Nothing, Optional ByVal strParam As String = "", _
                                         Optional ByVal bModale As Boolean = True, Optional ByVal bNuovaIstanza As Boolean = True, _
                                         Optional ByVal nIstanza As Integer = 0, Optional ByVal ctlContenitore As Control = Nothing) As Boolean
        Dim strAsm As String = NTSCStr(strAssembly).Trim
        Dim strCls As String = NTSCStr(strClasse).Trim
        Dim oChild As Object = Nothing
        Try
            If strAsm = "" AndAlso strNamespace.ToUpper.StartsWith("BS") AndAlso strCls.ToUpper.StartsWith("CLS") Then
                strAsm = "BN" & strNamespace.Substring(2)
                strCls = "FRM" & strCls.Substring(3)
            End If
            If strAsm = "" OrElse strCls = "" Then
                oApp_P.MsgBoxErr("Programma non indicato: assembly '" & strAsm & "', classe '" & strCls & "'.")
                Return False
            End If

            Dim strDir As String = DirProgrammi(strAsm)
            If strDir Is Nothing Then
                oApp_P.MsgBoxErr("Il programma " & strAsm & " (" & strCls & ") non è nella cartella dei programmi: manca il file " & strAsm & ".dll in '" & _
                                 CLN__STD.DirParti(oApp_P.NetDir, strAsm) & "'.")
                Return False
            End If
            Dim asm As [Assembly] = [Assembly].LoadFrom(Path.Combine(strDir, strAsm & ".dll"))
            Dim t As Type = asm.GetType("SytaVan." & strCls, False, True)
            If t Is Nothing Then
                oApp_P.MsgBoxErr("Il programma " & strAsm & " non contiene la classe SytaVan." & strCls & ".")
                Return False
            End If

            If NTSCStr(strDescr) = "" Then strDescr = DescrProgramma(strAsm, strCls)
            oChild = Activator.CreateInstance(t)

            ' The purchase check: a program that is not among the modules bought is not opened.
            Dim strErr As String = ""
            If Not oApp_P.CanExecute(oChild, If(NTSCStr(strDescr) = "", strCls, strDescr), strErr) Then
                oApp_P.MsgBoxErr(strErr)
                Chiudi(oChild)
                Return False
            End If

            If oParam Is Nothing AndAlso NTSCStr(strParam) <> "" Then oParam = NuovoCldp(strParam)
            If strDitta = "" Then strDitta = oApp_P.Ditta
            ' Late bound: the programs declare Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional Ditta ...).
            If Not CBool(oChild.Init(Me, oParam, strDitta)) Then
                oApp_P.MsgBoxErr("Il programma " & strCls & " non si è avviato (Init non riuscita).")
                Chiudi(oChild)
                Return False
            End If

            If TypeOf oChild Is Form Then
                Dim frm As Form = DirectCast(oChild, Form)
                If NTSCStr(strDescr) <> "" Then frm.Text = strDescr
                If ctlContenitore IsNot Nothing Then
                    frm.TopLevel = False
                    frm.FormBorderStyle = FormBorderStyle.None
                    frm.Dock = DockStyle.Fill
                    ctlContenitore.Controls.Add(frm)
                    frm.Show()
                ElseIf bModale Then
                    frm.ShowDialog()
                    frm.Dispose()
                Else
                    frm.Show()
                End If
            End If
            Return True

        Catch ex As Exception
            Dim exMsg As Exception = ex
            If TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing Then exMsg = ex.InnerException
            oApp_P.MsgBoxErr("Errore in fase di avvio del programma " & strAsm & " (" & strCls & "):" & vbCrLf & exMsg.Message)
            CLN__STD.GestError(ex, Me, strAsm & "." & strCls, "", oApp_P.ErrorLogFile)
            Chiudi(oChild)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The folder that holds strAsm.dll: the folder of the parts (NetDir, else the program's), else
    ''' the one this part was loaded from; Nothing when none has it.
    ''' </summary>
    Protected Overridable Function DirProgrammi(ByVal strAsm As String) As String
        Dim strDirs As New List(Of String)
        strDirs.Add(CLN__STD.DirParti(oApp_P.NetDir, strAsm))
        Try
            strDirs.Add(Path.GetDirectoryName(New Uri(GetType(CLE__MENU).Assembly.CodeBase).LocalPath))
        Catch
        End Try
        For Each strDir As String In strDirs
            If File.Exists(Path.Combine(strDir, strAsm & ".dll")) Then Return strDir
        Next
        Return Nothing
    End Function

    ''' <summary>The description of the program in the menu, "" when the menu does not hold it.</summary>
    Protected Overridable Function DescrProgramma(ByVal strAsm As String, ByVal strCls As String) As String
        Try
            Return oCldMenu.GetDescrProgr(strAsm, strCls)
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>A CLE__CLDP (the part that defines it, when loaded) carrying strParam; Nothing without one.</summary>
    Protected Overridable Function NuovoCldp(ByVal strParam As String) As Object
        For Each asm As [Assembly] In AppDomain.CurrentDomain.GetAssemblies()
            Dim t As Type = asm.GetType("SytaVan.CLE__CLDP", False, True)
            If t IsNot Nothing Then
                Dim o As Object = Activator.CreateInstance(t)
                o.strParam = strParam
                Return o
            End If
        Next
        Return Nothing
    End Function

    Private Sub Chiudi(ByVal oChild As Object)
        Try
            If TypeOf oChild Is IDisposable Then DirectCast(oChild, IDisposable).Dispose()
        Catch
        End Try
    End Sub
#End Region

End Class
