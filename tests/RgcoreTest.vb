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

  ''' <summary>The update number of AggNumber.txt in the update folder goes on the store's installation row, a character a part.</summary>
  <Fact>
  Public Sub UpdateCurrentAggNumber_ScriveIlNumeroSullInstallazione()
    Dim oCle As CLERGCORE = Entity()
    Dim strSql As String = "DELETE FROM reoffline WHERE codditt = @p0 AND ro_tipoinst = 'Z'"
    oCle.oCldCore.ExecutePar(strSql, CLE__APP.DBTIPO.DBAZI, Ditta)
    oCle.oCldCore.ExecutePar("INSERT INTO reoffline (codditt, ro_tipoinst, ro_codstab) VALUES (@p0, 'Z', 159)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCle.strAggDir = Path.Combine(Path.GetTempPath, "sytavan_agg159") & "/"
    Directory.CreateDirectory(oCle.strAggDir)
    File.WriteAllText(oCle.strAggDir & "AggNumber.txt", "4271" & vbLf)
    Try
      oCle.strDittaCorrente = Ditta
      Assert.True(oCle.UpdateCurrentAggNumber(159))
      Dim dtr As DataRow = oCle.oCldCore.OpenRecordsetPar("SELECT ro_numagg1, ro_numagg2, ro_numagg3, ro_numagg4 FROM reoffline WHERE codditt = @p0 AND ro_tipoinst = 'Z'",
                                                          CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)
      Assert.Equal("4271", dtr!ro_numagg1.ToString & dtr!ro_numagg2.ToString & dtr!ro_numagg3.ToString & dtr!ro_numagg4.ToString)
    Finally
      oCle.oCldCore.ExecutePar(strSql, CLE__APP.DBTIPO.DBAZI, Ditta)
      Directory.Delete(oCle.strAggDir, True)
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
