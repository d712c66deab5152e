Imports System.IO
Imports Xunit

''' <summary>159: the store synchronisation entity (CLERGCORE on CLE__BASN and CLDRGCORE).</summary>
Public Class RgcoreTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLERGCORE
    Dim oCle As New CLERGCORE
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  <Fact>
  Public Sub GetRptToSync_CopiaIReportDelProgramma()
    Dim oCle As CLERGCORE = Entity()
    Dim strSql As String = "DELETE FROM regprop WHERE rp_liv3 = 'T159'"
    oCle.oCldCore.Execute(strSql)
    oCle.oCldCore.Execute("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES ('Bsveboll', 'Reports1', 'T159', ' ', 'Report', 't159rep.rpt')")
    Directory.CreateDirectory(oCle.oApp.RptDir)
    Dim strRpt As String = Path.Combine(oCle.oApp.RptDir, "t159rep.rpt")
    File.WriteAllText(strRpt, "report")
    Dim strDest As String = Path.Combine(Path.GetTempPath, "sytavan_t159")
    If Directory.Exists(strDest) Then Directory.Delete(strDest, True)
    Directory.CreateDirectory(strDest)
    Try
      Assert.True(oCle.GetRptToSync(strDest))
      Assert.True(File.Exists(Path.Combine(Path.Combine(strDest, "RPT"), "t159rep.rpt")))
      Assert.True(Directory.Exists(Path.Combine(Path.Combine(strDest, "RPT"), "PERS")))
    Finally
      oCle.oCldCore.Execute(strSql)
      File.Delete(strRpt)
      Directory.Delete(strDest, True)
    End Try
  End Sub

  <Fact>
  Public Sub TrascodificaSerie_SerieSconosciuta()
    Dim oCle As CLERGCORE = Entity()
    Assert.Equal(2, oCle.TrascodificaSerie("b"))
    Assert.Equal(0, oCle.TrascodificaSerie("W"))
    Assert.Contains(lstMsg, Function(s) s.Contains("Serie non codificata"))
  End Sub
End Class
