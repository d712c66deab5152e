Imports Xunit

''' <summary>267: the common entity (CLELBMENU) as CLE__MENU creates it for the programs.</summary>
Public Class LbmenuTest
  Private Const Codart As String = "T267ART"
  Private Const Conto As Integer = 926702

  Private Function Comune() As CLELBMENU
    Dim oMenu As New CLE__MENU
    Assert.True(oMenu.Init(NuovaApp()))
    Return CType(oMenu.oCleComm, CLELBMENU)
  End Function

  Private Sub Pulisci(ByVal o As CLELBMENU)
    o.oCldLbme.ExecutePar("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
    o.oCldLbme.ExecutePar("DELETE FROM sconti WHERE codditt = @p0 AND so_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Codart)
  End Sub

  <Fact>
  Public Sub CercaCondCommerciali_PrezzoEScontiDelCliente()
    Dim o As CLELBMENU = Comune()
    Pulisci(o)
    Try
      Dim strIns As String = "INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, " &
                             "lc_daquant, lc_aquant, lc_datagg, lc_datscad, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES (@p0, @p1, 1, 0, @p2, 0, 0, 0, 0, ' ', 0, 0, @p3, @p4, @p5, 'N', 0, ' ')"
      ' The list's price, the customer's, and an older customer price no longer valid.
      o.oCldLbme.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Ditta, Codart, 0, New Date(2025, 1, 1), New Date(2099, 12, 31), 12.5D)
      o.oCldLbme.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Ditta, Codart, Conto, New Date(2025, 6, 1), New Date(2099, 12, 31), 11D)
      o.oCldLbme.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Ditta, Codart, Conto, New Date(2024, 1, 1), New Date(2024, 12, 31), 9D)
      o.oCldLbme.ExecutePar("INSERT INTO sconti (codditt, so_codart, so_clscar, so_conto, so_clscan, so_coddest, so_codtpro, so_fase, so_unmis, so_daquant, so_aquant, " &
                            "so_datagg, so_datscad, so_scont1, so_scont2, so_scont3, so_scont4, so_scont5, so_scont6) VALUES (@p0, @p1, 0, @p2, 0, 0, 0, 0, ' ', 10, 0, @p3, @p4, 5, 2, 0, 0, 0, 0)",
                            CLE__APP.DBTIPO.DBAZI, Ditta, Codart, Conto, New Date(2025, 1, 1), New Date(2099, 12, 31))
      ' Made as the entities make it: NTSIstanziaDll finds the class in BN__STD.NTSCondCommerciali.dll.
      Dim oTmp As Object = Nothing
      Dim strErr As String = ""
      Assert.True(NTSIstanziaDll(o.oApp.ServerDir, o.oApp.NetDir, "BEPROVA", "BN__STD.NTSCondCommerciali", oTmp, strErr), strErr)
      Dim oCond As NTSCondCommerciali = CType(oTmp, NTSCondCommerciali)
      oCond.bCalcolaPrezzo = True
      oCond.bCalcolaSconti = True
      With oCond.Input
        .strDitta = Ditta : .strCodart = Codart : .lConto = Conto : .nListino = 1 : .dtDatdoc = New Date(2026, 3, 10) : .dQuant = 12
      End With
      Assert.True(o.CercaCondCommerciali(oCond))
      Assert.Equal(11D, oCond.OutputPrezzo.dPrezzo)
      Assert.Equal(12.5D, oCond.OutputPrezzo.dPrelist)
      Assert.Equal(5D, oCond.OutputSconti.dSconto1)
      Assert.Equal(2D, oCond.OutputSconti.dSconto2)
      Assert.Equal(1, oCond.OutputSconti.nPerqta)
      ' Below the discount's quantity step there are no discounts.
      oCond.Input.dQuant = 5
      Assert.True(o.CercaCondCommerciali(oCond))
      Assert.Equal(0D, oCond.OutputSconti.dSconto1)
    Finally
      Pulisci(o)
    End Try
  End Sub

  <Fact>
  Public Sub CalcolaDoc_TotaliPerCodiceIva()
    Dim o As CLELBMENU = Comune()
    Dim strDel As String = "DELETE FROM tabciva WHERE tb_codciva IN (92671, 92672)"
    o.oCldLbme.ExecutePar(strDel, CLE__APP.DBTIPO.DBAZI)
    o.oCldLbme.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (92671, 'Prova 22', 22), (92672, 'Prova esente', 0)", CLE__APP.DBTIPO.DBAZI)
    Try
      ' A 10% header discount and 5 of collection expenses; one row at 22% and one exempt.
      Dim dttET As New DataTable
      dttET.Columns.Add("et_scont1", GetType(Decimal)) : dttET.Columns.Add("et_speinc", GetType(Decimal))
      dttET.Rows.Add(10D, 5D)
      Dim dttEC As New DataTable
      dttEC.Columns.Add("ec_codiva", GetType(Integer)) : dttEC.Columns.Add("ec_valore", GetType(Decimal))
      dttEC.Rows.Add(92671, 100D) : dttEC.Rows.Add(92672, 100D)
      Dim oTes As CLELBMENU.OutTestata = Nothing
      Dim oCorpo() As CLELBMENU.OutCorpo = Nothing
      Dim strMsg As String = ""
      Assert.True(o.CalcolaDoc(Ditta, New CLELBMENU.Parametri, dttET.Rows(0), Nothing, dttEC, oTes, oCorpo, strMsg))
      Assert.Equal(180D, oTes.dTotMerce)
      Assert.Equal(95D, oTes.dImponib(0))
      Assert.Equal(20.9D, oTes.dImposta(0))
      Assert.Equal(90D, oTes.dImponib(1))
      Assert.Equal(95D + 90D + 20.9D, oTes.dTotdoc)
    Finally
      o.oCldLbme.ExecutePar(strDel, CLE__APP.DBTIPO.DBAZI)
    End Try
  End Sub
End Class
