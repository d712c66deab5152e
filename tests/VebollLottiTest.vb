Imports Xunit

''' <summary>
''' 141/500: a row split over the lots picked in the lots zoom (FRMVEBOLL.SelezLottoUbicaz / ...Taglie:
''' CLEMGDOCU.SpezzaRigheDaZoomLotti, SpezzaRigheDaZoomLottiTC) of a new DDT made through CLEVEBOLL.
''' </summary>
Public Class VebollLottiTest
  Private Const Serie As String = "L"
  Private Const Anno As Integer = 2026
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String)
    oCle.oCldBoll.Execute(strSQL)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEBLOT1'")
    Sql("DELETE FROM lotcprotc WHERE codditt = 'DEMO' AND apt_codart = 'VEBLOT1'")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9582")
  End Sub

  ''' <summary>A new DDT with a row of 10 (5 packages) of VEBLOT1 at 2.00, as the grid saves it.</summary>
  Private Function NuovaRiga() As DataRow
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    ' The window's totals (AggTotali.) are no message.
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If Not e.TipoEvento.StartsWith("AggTotali.") Then lstMsg.Add(e.Message)
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9582, 22)")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_geslotti) VALUES ('DEMO', 'VEBLOT1', 'Articolo a lotti', 'PZ', 9582, 'N', 'S')")
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
    Assert.True(oCle.AggiungiRigaCorpo(False, "VEBLOT1"), String.Join(" | ", lstMsg))
    Dim dtr As DataRow = oCle.dttEC.Rows(0)
    dtr!ec_quant = 10D
    dtr!ec_colli = 5D
    dtr!ec_prezzo = 2D
    Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
    Return dtr
  End Function

  ''' <summary>
  ''' Two lots picked for the row of 10: it keeps the first (lot 1 in A1, 6) and a copy of it takes the second (lot 2 in B2, 4),
  ''' each with its packages and value. By sizes: the lots' quantities by size make the rows' quantities.
  ''' </summary>
  <Fact>
  Public Sub RigaSuddivisaSuiLottiScelti()
    Try
      Dim dtr As DataRow = NuovaRiga()
      Dim dttLotti As New DataTable
      dttLotti.Columns.Add("ec_lotto", GetType(Integer))
      dttLotti.Columns.Add("ec_ubicaz", GetType(String))
      dttLotti.Columns.Add("ec_quant", GetType(Decimal))
      dttLotti.Rows.Add(1, "A1", 6D)
      dttLotti.Rows.Add(2, "B2", 4D)
      Assert.True(oCle.SpezzaRigheDaZoomLotti(dttLotti, dtr), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Dim dtr2 As DataRow = oCle.dttEC.Rows(1)
      Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_lotto))
      Assert.Equal("A1", CLN__STD.NTSCStr(dtr!ec_ubicaz))
      Assert.Equal(6D, CLN__STD.NTSCDec(dtr!ec_quant))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtr!ec_colli))
      Assert.Equal(12D, CLN__STD.NTSCDec(dtr!ec_valore))
      Assert.Equal(2, CLN__STD.NTSCInt(dtr2!ec_riga))
      Assert.Equal("VEBLOT1", CLN__STD.NTSCStr(dtr2!ec_codart))
      Assert.Equal(2, CLN__STD.NTSCInt(dtr2!ec_lotto))
      Assert.Equal("B2", CLN__STD.NTSCStr(dtr2!ec_ubicaz))
      Assert.Equal(4D, CLN__STD.NTSCDec(dtr2!ec_quant))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtr2!ec_colli))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtr2!ec_prezzo))
      Assert.Equal(8D, CLN__STD.NTSCDec(dtr2!ec_valore))
      Assert.Equal(20D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totmerce))

      ' By sizes: the second row (4) over two lots, by size 1+2 and 1+0.
      Dim dttTc As New DataTable
      dttTc.Columns.Add("ec_lotto", GetType(Integer))
      dttTc.Columns.Add("ec_quant01", GetType(Decimal))
      dttTc.Columns.Add("ec_quant02", GetType(Decimal))
      dttTc.Rows.Add(3, 1D, 2D)
      dttTc.Rows.Add(4, 1D, 0D)
      Assert.True(oCle.SpezzaRigheDaZoomLottiTC(dttTc, dtr2), String.Join(" | ", lstMsg))
      Assert.Equal(3, oCle.dttEC.Rows.Count)
      Assert.Equal(3, CLN__STD.NTSCInt(dtr2!ec_lotto))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtr2!ec_quant))
      Dim dtr3 As DataRow = oCle.dttEC.Rows(2)
      Assert.Equal(4, CLN__STD.NTSCInt(dtr3!ec_lotto))
      Assert.Equal(1D, CLN__STD.NTSCDec(dtr3!ec_quant))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtr3!ec_prezzo))
      Assert.Equal(6D, CLN__STD.NTSCDec(dtr2!ec_valore))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtr3!ec_valore))
      Assert.Empty(lstMsg)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The save's lot check on a new DDT (CheckEsistenzaLotto_RaggruppaArticoli): two rows of one lot short of stock make one
  ''' group with both quantities (10 + 4), and no original quantity.
  ''' </summary>
  <Fact>
  Public Sub LottoSuDueRighe_GruppoConEntrambeLeQuantita()
    Try
      Dim dtr As DataRow = NuovaRiga()
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEBLOT1"), String.Join(" | ", lstMsg))
      Dim dtr2 As DataRow = oCle.dttEC.Rows(1)
      dtr2!ec_quant = 4D
      Assert.True(oCle.RecordSalva(1, False, Nothing), String.Join(" | ", lstMsg))
      For Each dtrR As DataRow In {dtr, dtr2}
        dtrR!ec_lotto = 5
        dtrR!xxo_geslotti = "S"
        dtrR!xxo_esist = -1
      Next
      Dim dttGr As DataTable = Nothing
      Assert.True(oCle.CheckEsistenzaLotto_RaggruppaArticoli("", dttGr, False), String.Join(" | ", lstMsg))
      Assert.Equal(1, dttGr.Rows.Count)
      Assert.Equal(14D, CLN__STD.NTSCDec(dttGr.Rows(0)!xx_quant))
      Assert.Equal(0D, CLN__STD.NTSCDec(dttGr.Rows(0)!xx_quantorig))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The stock by size of a lot of the row's article, as the save's lot check asks it (CLDVEBOLL.TrovaEsistDaLotproTC):
  ''' with a job, only that job's stock counts (6 of job 7, not the 2 of job 8).
  ''' </summary>
  <Fact>
  Public Sub EsistenzaLottoPerCommessa()
    Try
      NuovaRiga()
      oCle.oCldBoll.ExecutePar("INSERT INTO lotcprotc (codditt, apt_codart, apt_magaz, apt_lotto, apt_commeca, apt_fase, apt_ubicaz, apt_esist01) VALUES" &
                               " ('DEMO', 'VEBLOT1', 1, 3, 7, 0, ' ', @p0), ('DEMO', 'VEBLOT1', 1, 3, 8, 0, ' ', @p1)", CLE__APP.DBTIPO.DBAZI, 6D, 2D)
      Assert.Equal(6D, oCle.oCldBoll.TrovaEsistDaLotproTC("DEMO", "VEBLOT1", 1, 1, 7, 3))
      Assert.Equal(8D, oCle.oCldBoll.TrovaEsistDaLotproTC("DEMO", "VEBLOT1", 1, 1, 0, 3))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
