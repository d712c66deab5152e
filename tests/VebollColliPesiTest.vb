Imports Xunit

''' <summary>
''' 141/500: the packages and weights of a new DDT from its rows (tlbRicTotColliPesi: CalcolaColliPesi)
''' and the exchange rate typed on the head recorded in the rates table (edEt_cambio: AggiornaCambio).
''' </summary>
Public Class VebollColliPesiTest
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String)
    oCle.oCldBoll.Execute(strSQL)
  End Sub

  Private Sub Prepara()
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
    Assert.True(oCle.NuovoDocumento("DEMO", "B", 2026, "P", 1, ""), String.Join(" | ", lstMsg))
  End Sub

  <Fact>
  Public Sub ColliEPesiDalleRighe()
    Prepara()
    Dim strPulisci As String = "DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBPES1', 'VEBPES2')"
    Sql(strPulisci)
    Try
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo, ar_pesolor, ar_pesonet) VALUES ('DEMO', 'VEBPES1', 'Articolo peso 1', 'PZ', 'N', 1.5, 1.2), ('DEMO', 'VEBPES2', 'Articolo peso 2', 'PZ', 'N', 0.25, 0.2)")
      For Each r As Object() In New Object()() {New Object() {"VEBPES1", 4D, 2D}, New Object() {"VEBPES2", 10D, 1D}}
        Assert.True(oCle.AggiungiRigaCorpo(False, CStr(r(0))))
        oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)!ec_quant = r(1)
        oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)!ec_colli = r(2)
      Next
      oCle.CalcolaColliPesi()
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totcoll))
      Assert.Equal(8.5D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_peso))
      Assert.Equal(6.8D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_pesonetto))
    Finally
      Sql(strPulisci)
    End Try
  End Sub

  <Fact>
  Public Sub CambioRegistratoNeiCambi()
    Prepara()
    Dim strPulisci As String = "DELETE FROM cambi WHERE wx_codvalu = 9571"
    Sql(strPulisci)
    ' The date as the screen hands it (the document date's short form).
    Dim strData As String = New Date(2026, 3, 10).ToShortDateString
    Try
      oCle.AggiornaCambio(9571, strData, 1.0842D, True)
      Assert.Equal(1.0842D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_cambio))
      Dim strRate As String = "SELECT wx_cambio FROM cambi WHERE wx_codvalu = 9571 AND wx_dtvalid = '2026-03-10'"
      Assert.Equal(1.0842D, CLN__STD.NTSCDec(oCle.oCldBoll.OpenRecordset(strRate).Rows(0)!wx_cambio))
      ' A rate of that day already there is kept unless it is to be replaced.
      oCle.AggiornaCambio(9571, strData, 1.1D, False)
      Assert.Equal(1.0842D, CLN__STD.NTSCDec(oCle.oCldBoll.OpenRecordset(strRate).Rows(0)!wx_cambio))
      oCle.AggiornaCambio(9571, strData, 1.1D, True)
      Assert.Equal(1.1D, CLN__STD.NTSCDec(oCle.oCldBoll.OpenRecordset(strRate).Rows(0)!wx_cambio))
    Finally
      Sql(strPulisci)
    End Try
  End Sub
End Class
