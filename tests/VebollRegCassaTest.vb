Imports Xunit

''' <summary>
''' 141/500: the open document written to the cash register's file (tlbRegCassa: CLEMGDOCU.FileRegcassa)
''' where the setting 573 FRMVERECA keeps (BSVEBOLL/RegCassa File): its rows with their VAT-inclusive
''' values and the total; with no file set it is refused.
''' </summary>
Public Class VebollRegCassaTest
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String)
    oCle.oCldBoll.Execute(strSQL)
  End Sub

  Private Sub Pulisci()
    oCle.oCldBoll.ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1", CLE__APP.DBTIPO.DBAZI, "BSVEBOLL", "RegCassa")
    oCle.oCldBoll.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0 AND rd_liv2 = @p1", CLE__APP.DBTIPO.DBAZI, "BSVEBOLL", "RegCassa")
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEBRCA1'")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9552")
  End Sub

  <Fact>
  Public Sub DocumentoScrittoNelFileDelRegistratore()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "regcassa_" & Guid.NewGuid.ToString("N"), "SCONTRIN.TXT")
    Try
      Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9552, 22)")
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEBRCA1', 'Articolo cassa', 'PZ', 9552, 'N')")
      Assert.True(oCle.NuovoDocumento("DEMO", "B", 2026, "R", 1, ""), String.Join(" | ", lstMsg))
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEBRCA1"))
      oCle.dttEC.Rows(0)!ec_quant = 2D
      oCle.dttEC.Rows(0)!ec_preziva = 12.2D
      oCle.dttEC.Rows(0)!ec_descr = "Articolo cassa"
      ' No file set: refused, nothing written.
      Assert.False(oCle.FileRegcassa())
      Assert.Contains(lstMsg, Function(m) m.Contains("non impostato"))
      oCle.oCldBoll.SaveSettingBusDitt("DEMO", "BSVEBOLL", "RegCassa", ".", "File", strFile)
      Assert.True(oCle.FileRegcassa(), String.Join(" | ", lstMsg))
      Dim strRighe() As String = IO.File.ReadAllLines(strFile)
      Assert.Equal("SCONTRINO;B;2026;R;1", strRighe(0))
      Assert.Equal("ART;Articolo cassa;2;24.4", strRighe(1))
      Assert.StartsWith("TOT;", strRighe(strRighe.Length - 1))
    Finally
      If IO.File.Exists(strFile) Then IO.Directory.Delete(IO.Path.GetDirectoryName(strFile), True)
      Pulisci()
    End Try
  End Sub
End Class
