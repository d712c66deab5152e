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

  ''' <summary>The shop's copy of the settings files: two rows of one option for two companies in one file stay two rows, each under its own key.</summary>
  <Fact>
  Public Sub CopyPersToNeg_LeRigheImportateTengonoLaChiave()
    Dim oCle As CLERGCORE = Entity()
    ' The settings files' folder ("...\SCRIPT\", which GetPersDir keeps in strPersDir) in a folder of this test's own.
    Dim strTmp As String = Path.Combine(Path.GetTempPath, "sytavan_t1122")
    oCle.strPersDir = strTmp & "\SCRIPT\"
    Dim strFile As String = Path.Combine(Path.Combine(strTmp, "SCRIPT"), "t1122.xml")
    Try
      Directory.CreateDirectory(Path.Combine(strTmp, "SCRIPT"))
      Dim dtt As New DataTable("regprop")
      For Each strCol As String In {"rp_liv1", "rp_liv2", "rp_liv3", "rp_idut", "rp_idaz", "rp_idtdoc", "rp_nomprop", "rp_valprop"}
        dtt.Columns.Add(strCol, GetType(String))
      Next
      dtt.Rows.Add("T1122", "OPZIONI", ".", " ", "DEMO", " ", "Importata", "uno")
      dtt.Rows.Add("T1122", "OPZIONI", ".", " ", "ALTRA", " ", "Importata", "due")
      dtt.WriteXml(strFile, XmlWriteMode.WriteSchema)
      Assert.True(oCle.CopyPersToNeg(Path.Combine(strTmp, "Start")), String.Join(" ", lstMsg))
      Dim lstRighe As New List(Of String)
      For Each dtr As DataRow In oCle.oCldCore.OpenRecordsetPar("SELECT rp_idut, rp_idaz, rp_idtdoc, rp_valprop FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3 ORDER BY rp_idaz",
                                                                CLE__APP.DBTIPO.DBPRC, "T1122", "OPZIONI", ".", "Importata").Rows
        lstRighe.Add("[" & dtr!rp_idut.ToString & "|" & dtr!rp_idaz.ToString & "|" & dtr!rp_idtdoc.ToString & "]=" & dtr!rp_valprop.ToString)
      Next
      Assert.Equal({"[ |ALTRA| ]=due", "[ |DEMO| ]=uno"}, lstRighe.ToArray)
      Assert.False(File.Exists(strFile))
    Finally
      oCle.oCldCore.ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p0", CLE__APP.DBTIPO.DBPRC, "T1122")
      oCle.oCldCore.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "T1122")
      If Directory.Exists(strTmp) Then Directory.Delete(strTmp, True)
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
