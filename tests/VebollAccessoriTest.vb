Imports Xunit

''' <summary>
''' 141/500: the accessory articles picked in the articles zoom for a row of a new DDT added after it
''' (tlbSelezArtAcc, "No": CLEMGDOCU.AddArticoli), with the row's quantity or the one picked; an
''' article that isn't there is told and skipped.
''' </summary>
Public Class VebollAccessoriTest
  Private lstMsg As New List(Of String)

  <Fact>
  Public Sub AccessoriAggiuntiDopoLaRiga()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    Dim oCle As CLEVEBOLL = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Dim strPulisci As String = "DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBACC0', 'VEBACC1', 'VEBACC2')"
    oCle.oCldBoll.Execute(strPulisci)
    Try
      oCle.oCldBoll.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo) VALUES ('DEMO', 'VEBACC0', 'Articolo base', 'PZ', 'N')," &
                            " ('DEMO', 'VEBACC1', 'Accessorio 1', 'PZ', 'N'), ('DEMO', 'VEBACC2', 'Accessorio 2', 'PZ', 'N')")
      Assert.True(oCle.NuovoDocumento("DEMO", "B", 2026, "A", 1, ""), String.Join(" | ", lstMsg))
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEBACC0"))
      oCle.dttEC.Rows(0)!ec_quant = 3D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      ' The zoom's pick: two accessories (the second with its own quantity) and one that isn't there.
      Dim dtt As New DataTable
      dtt.Columns.Add("codart", GetType(String))
      dtt.Columns.Add("quant", GetType(Decimal))
      dtt.Rows.Add("VEBACC1", 0D)
      dtt.Rows.Add("VEBNOACC", 0D)
      dtt.Rows.Add("VEBACC2", 5D)
      Assert.True(oCle.AddArticoli(oCle.dttEC.Rows(0), dtt), String.Join(" | ", lstMsg))
      Assert.Equal(3, oCle.dttEC.Rows.Count)
      Assert.Equal("VEBACC1", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_codart))
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_quant))
      Assert.Equal("VEBACC2", CLN__STD.NTSCStr(oCle.dttEC.Rows(2)!ec_codart))
      Assert.Equal(5D, CLN__STD.NTSCDec(oCle.dttEC.Rows(2)!ec_quant))
      Assert.Contains(lstMsg, Function(m) m.Contains("VEBNOACC"))
    Finally
      oCle.oCldBoll.Execute(strPulisci)
    End Try
  End Sub
End Class
