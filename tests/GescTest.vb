Imports System.IO
Imports Xunit

''' <summary>A legacy program as the legacy menu (stubs/bsmenun) finds it: by its ProgId "server.class".</summary>
<Runtime.InteropServices.ProgId("BSTEST41.CLSPROVA")>
Public Class ProgrammaLegacyDiProva
End Class

''' <summary>041: CLE__GESC, the bridge to the legacy menu (CreateObject("bsmenun.clsmenun"), stubs/bsmenun).</summary>
Public Class GescTest
  Private strLog As String

  Private Function Bridge(ByRef oMenu6 As Object, Optional ByVal bNetOnly As Boolean = False) As CLE__GESC
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = True
    oApp.User.NetOnly = bNetOnly
    Dim strDir As String = Path.Combine(Path.GetTempPath, "sytavan-gesc-" & Guid.NewGuid.ToString("N"))
    Directory.CreateDirectory(strDir)
    CLN__STD.LogDir = strDir
    strLog = Path.Combine(strDir, "BusNet_msgbox.log")
    ' The legacy menu hands itself over, as when it hosts the .NET programs.
    oMenu6 = New bsmenun.clsMenu
    Dim oGesc As New CLE__GESC
    oGesc.InitMenuNet("", oApp, oMenu6)
    Return oGesc
  End Function

  Private Function Letto() As String
    Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
  End Function

  <Fact>
  Public Sub RunChildCom_ApreIlProgrammaLegacyELoRegistra()
    Dim oMenu6 As Object = Nothing
    Dim oGesc As CLE__GESC = Bridge(oMenu6)
    Assert.True(oGesc.IsVb6Created)
    Assert.True(oGesc.RunChildCom("BSTEST41", "CLSPROVA", "", False))
    Assert.True(oGesc.ChildIsOpen("BSTEST41", "CLSPROVA", 1))
    Assert.Equal(1, oGesc.GetNChildOpen)
    oGesc.CloseChildCom("BSTEST41", "CLSPROVA")
    oGesc.CloseChild("BSTEST41", "CLSPROVA", 1)
    Assert.Equal(0, oGesc.GetNChildOpen)
    Assert.Equal("", Letto())
  End Sub

  <Fact>
  Public Sub RunChildCom_ProgrammaAssente_LiberaLaPosizione()
    Dim oMenu6 As Object = Nothing
    Dim oGesc As CLE__GESC = Bridge(oMenu6)
    oGesc.RunChildCom("BSTEST41", "CLSNONCE", "", False)
    Assert.False(oGesc.ChildIsOpen("BSTEST41", "CLSNONCE", 1))
    Assert.Equal(0, oGesc.GetNChildOpen)
  End Sub

  <Fact>
  Public Sub RunChildCom_OperatoreSoloNet_Rifiuta()
    Dim oMenu6 As Object = Nothing
    Dim oGesc As CLE__GESC = Bridge(oMenu6, True)
    Assert.False(oGesc.RunChildCom("BSTEST41", "CLSPROVA", "", False))
    Assert.Contains("solo programmi in tecnologia NET", Letto())
    Assert.Equal(0, oGesc.GetNChildOpen)
  End Sub

  <Fact>
  Public Sub PassaAChild_ChiusoDalMenuLegacy_SegnalaELibera()
    Dim oMenu6 As Object = Nothing
    Dim oGesc As CLE__GESC = Bridge(oMenu6)
    Assert.True(oGesc.RunChildCom("BSTEST41", "CLSPROVA", "", False))
    oMenu6.NetCloseChild("BSTEST41", "CLSPROVA")
    oGesc.PassaAChild("BSTEST41", "CLSPROVA", 1)
    Assert.Contains("Il child non è aperto", Letto())
    Assert.False(oGesc.ChildIsOpen("BSTEST41", "CLSPROVA", 1))
  End Sub
End Class
