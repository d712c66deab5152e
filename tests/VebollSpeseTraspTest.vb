Imports Xunit

''' <summary>
''' 141/500: the transport charges of a document (cmdCalcSpeseTrasp: CLEMGDOCU.CalcSpeTrasp) from the
''' carriers' charges (spetrasp): by weight in bands of values, by value in bands of percentages, with
''' the fixed amount and the minimum; a carrier and mode without charges is told.
''' </summary>
Public Class VebollSpeseTraspTest
  Private lstMsg As New List(Of String)

  <Fact>
  Public Sub SpeseDaScaglioniDelVettore()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    Dim oCle As CLEVEBOLL = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Dim strPulisci As String = "DELETE FROM spetrasp WHERE codditt = 'DEMO' AND st_codvett IN (9561, 9562)"
    oCle.oCldBoll.Execute(strPulisci)
    Try
      ' Carrier 9561, mode 3: by weight, up to 10 kg 8.00, up to 50 kg 15.00, above 30.00; 2.00 fixed.
      oCle.oCldBoll.Execute("INSERT INTO spetrasp (codditt, st_codvett, st_codport, st_addclie, st_percval, st_base1, st_val1, st_base2, st_val2, st_val9, st_fisso, st_minimo)" &
                            " VALUES ('DEMO', 9561, 3, 'P', 'V', 10, 8, 50, 15, 30, 2, 0)")
      ' Carrier 9562, mode 3: by value, up to 1000 3%, above 1%; at least 25.00.
      oCle.oCldBoll.Execute("INSERT INTO spetrasp (codditt, st_codvett, st_codport, st_addclie, st_percval, st_base1, st_val1, st_val9, st_fisso, st_minimo)" &
                            " VALUES ('DEMO', 9562, 3, 'V', 'P', 1000, 3, 1, 0, 25)")
      Assert.Equal(17D, oCle.CalcSpeTrasp("DEMO", 0, 0, 9561, "3", 12.5D, 500D, 400D))
      Assert.Equal(32D, oCle.CalcSpeTrasp("DEMO", 0, 0, 9561, "3", 80D, 500D, 400D))
      Assert.Equal(27D, oCle.CalcSpeTrasp("DEMO", 0, 0, 9562, "3", 80D, 900D, 800D))
      Assert.Equal(25D, oCle.CalcSpeTrasp("DEMO", 0, 0, 9562, "3", 80D, 2000D, 1800D))
      Assert.Empty(lstMsg)
      Assert.Equal(0D, oCle.CalcSpeTrasp("DEMO", 0, 0, 9561, "4", 12.5D, 500D, 400D))
      Assert.Contains(lstMsg, Function(m) m.Contains("Nessuna spesa di trasporto"))
    Finally
      oCle.oCldBoll.Execute(strPulisci)
    End Try
  End Sub
End Class
