Imports Xunit

''' <summary>
''' 516: the accrual of a delivery note (CLEVEPNSX on CLDVEPNFA of 172), made as the documents
''' program makes it and called with ElaboraSingoloDoc before the save: the entry is prepared in
''' the document's DataSet (PRINOTSTANZ) and written by CLDVEBOLL.ScriviStanziamentiAutomatici, as
''' the save does; without its accounts the accrual is refused to the log.
''' </summary>
Public Class PnsxTest
  Private Const Anno As Integer = 2091
  Private lstMsg As New List(Of String)

  Private Function Entity(ByVal oApp As CLE__APP) As CLEVEPNSX
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEPNSX", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLEVEPNSX = CType(obj, CLEVEPNSX)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm))
    Return oCle
  End Function

  Private Function Testa() As DataSet
    Dim ds As New DataSet
    Dim dtt As DataTable = ds.Tables.Add("TESTA")
    dtt.Columns.Add("et_conto", GetType(Integer))
    dtt.Columns.Add("et_controp", GetType(Integer))
    dtt.Columns.Add("et_imponib_1", GetType(Decimal))
    dtt.Columns.Add("et_datdoc", GetType(Date))
    dtt.Rows.Add(9516001, 9516, 250D, New Date(Anno, 6, 30))
    Return ds
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PN' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9516")
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_DDTEmesso_StanziamentoScrittoConIlDocumento()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCle As CLEVEPNSX = Entity(oApp)
    Dim oCld As CLD__BASE = oCle.oCldPnsx
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_concove, tb_concova) VALUES ('DEMO', 9516, 9516002, 9516004)")
    Try
      ' The accounts and causal as the accruals' screen hands them.
      oCle.lContoFattureDaEmettere = 9516003
      oCle.nCausaleStanziamenti = 9516
      Dim ds As DataSet = Testa()
      Assert.True(oCle.ElaboraSingoloDoc("BNVEBOLL", Ditta, "B", Anno, " ", 7, New Date(Anno, 6, 30).ToShortDateString, 0, ds), String.Join(" | ", lstMsg))
      Assert.False(oCle.LogError)
      Dim dttStanz As DataTable = ds.Tables("PRINOTSTANZ")
      Assert.Equal(2, dttStanz.Rows.Count)
      ' The documents' data class writes it inside the note's save.
      Dim oCldBoll As New CLDVEBOLL
      oCldBoll.Init(oApp)
      Dim dbConn As Common.DbConnection = oCldBoll.ApriDB()
      Dim strTipoCaus As String = "", strConto As String = "", nStanz As Integer = 0
      Try
        Assert.True(oCldBoll.ScriviStanziamentiAutomatici(dttStanz, dbConn, strTipoCaus, strConto, nStanz))
      Finally
        dbConn.Close()
      End Try
      Assert.Equal(2, nStanz)
      Assert.Equal("9516003", strConto)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pn_conto, pn_darave, pn_importo, pn_flstanz FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 ORDER BY pn_riga", CLE__APP.DBTIPO.DBAZI, Anno)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal(9516003, CLN__STD.NTSCInt(dtt.Rows(0)!pn_conto))
      Assert.Equal("D", dtt.Rows(0)!pn_darave.ToString)
      Assert.Equal(9516002, CLN__STD.NTSCInt(dtt.Rows(1)!pn_conto))
      Assert.Equal(250D, CLN__STD.NTSCDec(dtt.Rows(1)!pn_importo))
      Assert.Equal("S", dtt.Rows(1)!pn_flstanz.ToString)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_SenzaContiOCausale_ErroreNelLog()
    Dim oCle As CLEVEPNSX = Entity(NuovaApp())
    oCle.lContoFattureDaEmettere = 0
    oCle.nCausaleStanziamenti = 0
    Dim ds As DataSet = Testa()
    Assert.False(oCle.ElaboraSingoloDoc("BNVEBOLL", Ditta, "B", Anno, " ", 8, "", 0, ds))
    Assert.True(oCle.LogError)
    Dim strLog As String = IO.File.ReadAllText(oCle.LogFileName)
    Assert.Contains("fatture da emettere", strLog)
    Assert.Contains("causale degli stanziamenti", strLog)
    Assert.False(ds.Tables.Contains("PRINOTSTANZ"))
  End Sub
End Class
