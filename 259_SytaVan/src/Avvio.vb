Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' The start of the program (BusNet.exe). Command line, keys in any case:
'''   /U:operator /P:password [/D:database] [/C:company] [/X:program [/A:assembly] [/R:parameters]] [/B]
''' /D the company database (default the operator's), /C the company (default the first one),
''' /X the program to open (its class, FRM__CIVA, or its assembly, BN__CIVA), /A its assembly
''' when the menu does not name it, /R the parameters for it, /B batch: messages go to the log
''' (CLN__STD.WriteMsgBoxToLog) instead of the screen. Without /X the programs of the operator's
''' menu are listed and the one picked is opened. The procedure database is read from
''' BusNet.settings beside the program.
''' </summary>
Public NotInheritable Class Avvio
  Public Const AVVIO_OK As Integer = 0
  Public Const ERR_PARAMETRI As Integer = 1
  Public Const ERR_DATABASE As Integer = 2
  Public Const ERR_LOGIN As Integer = 3
  Public Const ERR_PROGRAMMA As Integer = 4

  Private Sub New()
  End Sub

  <STAThread()> Public Shared Sub Main(ByVal args() As String)
    Environment.ExitCode = Avvia(args)
  End Sub

  ''' <summary>Logs in, sets up CLE__APP and CLE__MENU and opens the program; gives one of the codes above.</summary>
  Public Shared Function Avvia(ByVal args() As String) As Integer
    Dim p As Dictionary(Of String, String) = LeggiParametri(args)
    Dim bBatch As Boolean = p.ContainsKey("B")
    Dim strOp As String = Par(p, "U"), strPwd As String = Par(p, "P"), strDb As String = Par(p, "D")
    Dim strProgr As String = Par(p, "X"), strParam As String = Par(p, "R")
    Dim strDir As String = DirProgramma()
    If CLN__STD.LogDir = "" Then CLN__STD.LogDir = strDir
    If Not bBatch Then Application.EnableVisualStyles()

    Dim s As Dictionary(Of String, String) = LeggiImpostazioni(Path.Combine(strDir, "BusNet.settings"))
    ImpostaCultura(Par(s, "Cultura"))
    Dim strConn As String = "Data Source=" & Par(s, "Server") & ";Initial Catalog=" & Par(s, "Database") & _
                            ";User ID=" & Par(s, "User") & ";Password=" & Par(s, "Password")
    SqlServerStandIn.SqlServerFactory.Register()

    Dim oApp As New CLE__APP
    oApp.InitParametri(strOp, strPwd, strDb, "", strProgr, False, strParam, bBatch)
    oApp.InitVarGlobali(strDir, "", Par(s, "Server"), strDir & "\Rpt", strDir, _
                        "", "", "", "", "", Par(s, "Tipo"), _
                        "", "", strDir, "", "", "", _
                        "", "", "", "", strConn, "", False, _
                        strDir, strDir, strDir, Par(s, "Database"))
    ' CLD__MENU.CheckOperatore reads the operators on the company side: until the login gives the
    ' company database, that is the procedure database too.
    oApp.InitDBAzienda(Par(s, "Database"), Par(s, "Tipo"), strConn, Par(s, "Server"), Par(s, "User"), Par(s, "Password"), False)

    If strOp = "" Then
      oApp.MsgBoxErr("Indicare l'operatore e la password: BusNet /U:operatore /P:password [/D:database] [/C:ditta] [/X:programma [/A:assembly] [/R:parametri]] [/B]")
      Return ERR_PARAMETRI
    End If

    Dim oCldMenu As New CLD__MENU
    oCldMenu.Init(oApp)
    Dim nRis As Integer
    Dim strDbOp As String = "", strGruppo As String = "", nLingua As Integer = 0, strUserDb As String = "", strPwdDb As String = "", nCodGruppo As Integer = 0
    Try
      nRis = oCldMenu.CheckOperatore(strOp, strPwd, strDbOp, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo)
    Catch ex As Exception
      oApp.MsgBoxErr("Database della procedura '" & Par(s, "Database") & "' su '" & Par(s, "Server") & "' non raggiungibile:" & vbCrLf & ex.Message)
      Return ERR_DATABASE
    End Try
    Select Case nRis
      Case -1
        oApp.MsgBoxErr("Accesso negato: operatore o password errati.")
        Return ERR_LOGIN
      Case -2
        oApp.MsgBoxErr("Accesso negato: l'operatore '" & strOp & "' non è abilitato.")
        Return ERR_LOGIN
      Case 1
        oApp.MsgBoxErr("Accesso negato: la password dell'operatore '" & strOp & "' è scaduta.")
        Return ERR_LOGIN
      Case 2
        oApp.MsgBoxInfo("La password dell'operatore '" & strOp & "' sta per scadere.")
    End Select
    oApp.User.Gruppo = strGruppo
    oApp.User.Lingua = nLingua
    ' The procedure's table configuration (dalconf), which the lookups and the autocompletion read.
    Dim dttDalconf As New DataTable
    oCldMenu.GetDalConf(dttDalconf)
    oApp.SetPrcDalConf(dttDalconf)

    ' The company database: the one asked for, else the operator's, as the aziende table gives it.
    If strDb = "" Then strDb = If(strDbOp <> "", strDbOp, Par(s, "Database"))
    Try
      Dim dttAz As DataTable = oCldMenu.LegDbParam(strDb, strOp)
      If dttAz.Rows.Count = 0 Then
        oApp.MsgBoxErr("Il database '" & strDb & "' non c'è o non è concesso all'operatore '" & strOp & "'.")
        Return ERR_DATABASE
      End If
      Dim strConnAz As String = NTSCStr(dttAz.Rows(0)("az_adoconnect"))
      oApp.InitDBAzienda(strDb, NTSCStr(dttAz.Rows(0)("azsubdatatype")), If(strConnAz = "", strConn, strConnAz), Par(s, "Server"), "", "", False)
      oApp.SetDittaCorrente(oCldMenu.DittaEsistente(Par(p, "C")))
    Catch ex As Exception
      oApp.MsgBoxErr("Database '" & strDb & "' non raggiungibile:" & vbCrLf & ex.Message)
      Return ERR_DATABASE
    End Try

    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    If strProgr <> "" Then
      Return If(ApriProgramma(oMenu, strProgr, Par(p, "A"), strParam, True), AVVIO_OK, ERR_PROGRAMMA)
    End If
    If bBatch Then
      oApp.MsgBoxErr("In batch (/B) indicare il programma da avviare (/X).")
      Return ERR_PARAMETRI
    End If
    Application.Run(New FrmProgrammi(oMenu, oMenu.oCldMenu.LegMenu(strOp, oApp.ActKey.ModuliAbilitati)))
    Return AVVIO_OK
  End Function

  ''' <summary>
  ''' Opens strProgr (a class or an assembly) through RunChild: the operator's menu row that names
  ''' it gives the other half, else the names follow each other (FRMxxxx in BNxxxx).
  ''' </summary>
  Public Shared Function ApriProgramma(ByVal oMenu As CLE__MENU, ByVal strProgr As String, ByVal strAsm As String, _
                                       ByVal strParam As String, ByVal bModale As Boolean) As Boolean
    Dim strCls As String = strProgr
    If strAsm = "" Then
      For Each r As DataRow In oMenu.oCldMenu.LegMenu(oMenu.App.User.Nome, oMenu.App.ActKey.ModuliAbilitati).Rows
        If String.Equals(NTSCStr(r("MnParam")), strProgr, StringComparison.OrdinalIgnoreCase) OrElse _
           String.Equals(NTSCStr(r("MnProgr")), strProgr, StringComparison.OrdinalIgnoreCase) Then
          strAsm = NTSCStr(r("MnProgr")) : strCls = NTSCStr(r("MnParam"))
          Exit For
        End If
      Next
    End If
    If strAsm = "" Then
      If strProgr.ToUpper.StartsWith("FRM") Then strAsm = "BN" & strProgr.Substring(3)
      If strProgr.ToUpper.StartsWith("BN") Then strAsm = strProgr : strCls = "FRM" & strProgr.Substring(2)
    End If
    Return oMenu.RunChild("SytaVan", strCls, "", oMenu.App.Ditta, "", strAsm, Nothing, strParam, bModale, True)
  End Function

  ''' <summary>
  ''' The culture the program is written for (dates dd/MM/yyyy, decimal comma): Cultura of
  ''' BusNet.settings, on this thread and on the ones started after it. The tests call it as the
  ''' start does.
  ''' </summary>
  Public Shared Sub ImpostaCultura(Optional ByVal strCultura As String = Nothing)
    If strCultura Is Nothing Then strCultura = Par(LeggiImpostazioni(Path.Combine(DirProgramma(), "BusNet.settings")), "Cultura")
    If strCultura = "" Then Return
    Dim ci As New Globalization.CultureInfo(strCultura)
    Threading.Thread.CurrentThread.CurrentCulture = ci
    Threading.Thread.CurrentThread.CurrentUICulture = ci
    Globalization.CultureInfo.DefaultThreadCurrentCulture = ci
    Globalization.CultureInfo.DefaultThreadCurrentUICulture = ci
  End Sub

  ''' <summary>"/K:value" (or -K:value) arguments by upper-case key; a bare "/K" has value "".</summary>
  Private Shared Function LeggiParametri(ByVal args() As String) As Dictionary(Of String, String)
    Dim d As New Dictionary(Of String, String)
    For Each strArg As String In args
      If strArg.Length < 2 OrElse Not (strArg.StartsWith("/") OrElse strArg.StartsWith("-")) Then Continue For
      Dim n As Integer = strArg.IndexOf(":"c)
      If n < 0 Then d(strArg.Substring(1).ToUpper) = "" Else d(strArg.Substring(1, n - 1).ToUpper) = strArg.Substring(n + 1)
    Next
    Return d
  End Function

  ''' <summary>KEY=value lines; # starts a comment.</summary>
  Private Shared Function LeggiImpostazioni(ByVal strFile As String) As Dictionary(Of String, String)
    Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    If Not File.Exists(strFile) Then Return d
    For Each strRiga As String In File.ReadAllLines(strFile)
      Dim n As Integer = strRiga.IndexOf("="c)
      If Not strRiga.TrimStart.StartsWith("#") AndAlso n > 0 Then d(strRiga.Substring(0, n).Trim) = strRiga.Substring(n + 1).Trim
    Next
    Return d
  End Function

  Private Shared Function Par(ByVal d As Dictionary(Of String, String), ByVal strKey As String) As String
    Dim strVal As String = Nothing
    If d.TryGetValue(strKey, strVal) Then Return strVal
    Return ""
  End Function

  ''' <summary>The folder of the program, where the parts are.</summary>
  Private Shared Function DirProgramma() As String
    Return Path.GetDirectoryName(New Uri(GetType(Avvio).Assembly.CodeBase).LocalPath)
  End Function
End Class
