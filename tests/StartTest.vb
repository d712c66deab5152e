Imports System.IO
Imports Xunit

' The test classes share one database, and Mono fails now and then ("Could not load type
' SqlServerStandIn.SqlServerFactory") when two classes load the SQL Server stand-in at once
' (TestDb.ProviderDaConfig and Avvio.Avvia): the classes run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 258/259: the start (Avvio.Avvia) from the login to CLE__MENU.RunChild, in batch mode (/B), so
''' that what CLE__APP.MsgBoxErr reports is written by CLN__STD.WriteMsgBoxToLog into the folder
''' CLN__STD.LogDir.
''' </summary>
Public Class StartTest

  ''' <summary>Points the message log at a new folder and gives the log's path.</summary>
  Private Function NuovoLog() As String
    Dim strDir As String = Path.Combine(Path.GetTempPath, "sytavan-start-" & Guid.NewGuid.ToString("N"))
    Directory.CreateDirectory(strDir)
    CLN__STD.LogDir = strDir
    Return Path.Combine(strDir, "BusNet_msgbox.log")
  End Function

  ''' <summary>The name of this test assembly, the part that holds the programs of the tests below.</summary>
  Private Function Assembly() As String
    Return GetType(StartTest).Assembly.GetName.Name
  End Function

  Private Function Letto(ByVal strLog As String) As String
    Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
  End Function

  <Fact>
  Public Sub Avvia_ConCredenzialiGiuste_ArrivaARunChildCheSegnalaIlProgrammaAssente()
    Dim strLog As String = NuovoLog()
    Dim nRis As Integer = SytaVan.Avvio.Avvia(New String() {"/U:" & Operatore, "/P:" & Password, "/X:FRMT258NONCE", "/A:BNT258NONCE", "/B"})
    Assert.Equal(SytaVan.Avvio.ERR_PROGRAMMA, nRis)
    Dim strMsg As String = Letto(strLog)
    Assert.Contains("MSGBOX_ERROR: Il programma BNT258NONCE (FRMT258NONCE) non è nella cartella dei programmi", strMsg)
    Assert.DoesNotContain("Accesso negato", strMsg)
  End Sub

  <Fact>
  Public Sub Avvia_ConPasswordErrata_SiFermaAlLogin()
    Dim strLog As String = NuovoLog()
    Dim nRis As Integer = SytaVan.Avvio.Avvia(New String() {"/U:" & Operatore, "/P:sbagliata", "/X:FRMT258NONCE", "/A:BNT258NONCE", "/B"})
    Assert.Equal(SytaVan.Avvio.ERR_LOGIN, nRis)
    Dim strMsg As String = Letto(strLog)
    Assert.Contains("MSGBOX_ERROR: Accesso negato: operatore o password errati.", strMsg)
    Assert.DoesNotContain("BNT258NONCE", strMsg)
  End Sub

  <Fact>
  Public Sub Avvia_SenzaOperatore_ChiedeIParametri()
    Dim strLog As String = NuovoLog()
    Assert.Equal(SytaVan.Avvio.ERR_PARAMETRI, SytaVan.Avvio.Avvia(New String() {"/B"}))
    Assert.Contains("Indicare l'operatore e la password", Letto(strLog))
  End Sub

  <Fact>
  Public Sub RunChild_ProgrammaNonAcquistato_ERifiutatoConIlTestoDiCanExecute()
    Dim strLog As String = NuovoLog()
    Dim oMenu As New CLE__MENU
    oMenu.Init(NuovaApp())
    Dim par As New Hashtable
    ' The class is in this test assembly (SytaVan.Tests.dll in the output folder).
    Assert.False(oMenu.RunChild("SytaVan", "FRMT258MODU", "Prova moduli", Ditta, "", Assembly(), par, "", False, True))
    Assert.Contains("MSGBOX_ERROR: Il programma 'Prova moduli' non è eseguibile in quanto non fa parte di almeno uno dei moduli acquistati", Letto(strLog))
    Assert.False(par.ContainsKey("Init"))
  End Sub

  <Fact>
  Public Sub RunChild_ProgrammaSenzaModuli_EInizializzatoEMostrato()
    Dim strLog As String = NuovoLog()
    Dim oMenu As New CLE__MENU
    oMenu.Init(NuovaApp())
    Dim par As New Hashtable
    Try
      Assert.True(oMenu.RunChild("SytaVan", "FRMT258LIBE", "Prova", Ditta, "", Assembly(), par, "", False, True))
      Assert.Equal(Ditta, par("Init"))
      Assert.Same(oMenu, par("Menu"))
      Dim frm As Form = DirectCast(par("Form"), Form)
      Assert.True(frm.Visible)
      Assert.Equal("Prova", frm.Text)
    Finally
      If par.ContainsKey("Form") Then DirectCast(par("Form"), Form).Dispose()
    End Try
    Assert.Equal("", Letto(strLog))
  End Sub

  <Fact>
  Public Sub SaveSettingBus_ScriveLOpzioneCheGetSettingBusLegge()
    Dim oMenu As New CLE__MENU
    oMenu.Init(NuovaApp())
    Try
      Assert.Equal("def", oMenu.GetSettingBus("BST258", "RECENT", ".", "Prova", "def", " ", ""))
      Assert.True(oMenu.SaveSettingBus("BST258", "RECENT", ".", "Prova", "42", " ", "NS.", "...", "..."))
      Assert.True(oMenu.SaveSettingBus("BST258", "RECENT", ".", "Prova", "43", " ", True, True, False))
      Assert.Equal("43", oMenu.GetSettingBus("BST258", "RECENT", ".", "Prova", "def", " ", ""))
      Assert.Equal("43", oMenu.GetSettingBus("BST258", "RECENT", ".", "Prova", "def"))

      Assert.True(oMenu.SaveSettingBusDitt(Ditta, "BST258", "OPZIONI", ".", "Prova", "7", " ", "NS.", "NS.", "..."))
      Assert.Equal("7", oMenu.GetSettingBusDitt(Ditta, "BST258", "OPZIONI", ".", "Prova", "0", " ", "0"))
      Assert.Equal("0", oMenu.GetSettingBusDitt("ALTRA", "BST258", "OPZIONI", ".", "Prova", "0"))
    Finally
      oMenu.oCldMenu.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BST258'", CLE__APP.DBTIPO.DBPRC)
      oMenu.oCldMenu.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BST258")
    End Try
  End Sub
End Class

Namespace Global.SytaVan
  ''' <summary>A program of the tests that declares module masks (none of them bought: CanExecute refuses it).</summary>
  Public Class FRMT258MODU
    Inherits Form
    Public ReadOnly Property Moduli As Integer = 1
    Public ReadOnly Property ModuliExt As Integer = 0
    Public ReadOnly Property ModuliSup As Integer = 0
    Public ReadOnly Property ModuliSupExt As Integer = 0
    Public ReadOnly Property ModuliPtn As Integer = 0
    Public ReadOnly Property ModuliPtnExt As Integer = 0

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As Object, Optional ByVal Ditta As String = "") As Boolean
      DirectCast(Param, Hashtable)("Init") = Ditta
      Return True
    End Function
  End Class

  ''' <summary>A program of the tests without module masks: CanExecute lets it run.</summary>
  Public Class FRMT258LIBE
    Inherits Form
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As Object, Optional ByVal Ditta As String = "") As Boolean
      Dim par As Hashtable = DirectCast(Param, Hashtable)
      par("Init") = Ditta
      par("Menu") = Menu
      par("Form") = Me
      Return True
    End Function
  End Class
End Namespace
