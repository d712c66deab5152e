Imports Xunit

''' <summary>015: the VAT settlement's data access CLDCGLIQI, called as the settlement entity CLECGLIQI (223) calls it.</summary>
Public Class CgliqiTest
  Private Const Causale As Integer = 9815

  ''' <summary>
  ''' GetRegPrinotErario, which the transfer to the VAT authority account reads to delete its earlier registrations: of two
  ''' registrations of the causal on the day, only the one on the account asked (lConto) comes back.
  ''' </summary>
  <Fact>
  Public Sub GetRegPrinotErario_SoloDelConto()
    Dim oCld As New CLDCGLIQI
    oCld.Init(NuovaApp())
    Dim pulisci As Action = Sub() oCld.ExecutePar("DELETE FROM prinot WHERE codditt = @p0 AND pn_causale = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Causale)
    pulisci()
    Try
      oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_causale, pn_conto, pn_datdoc, pn_dtcomiva, pn_numpro) VALUES " &
                      "(@p0, @p1, 901, 1, @p2, 90150001, @p1, @p1, 0), (@p0, @p1, 902, 1, @p2, 90150002, @p1, @p1, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, New Date(2039, 3, 31), Causale)
      Dim dtt As DataTable = Nothing
      Assert.True(oCld.GetRegPrinotErario(Ditta, Causale, "31/03/2039", 90150001, dtt))
      Assert.Equal(901, NTSCInt(Assert.Single(dtt.Rows.Cast(Of DataRow))!pn_numreg))
    Finally
      pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' AggiornaTablipe, which writes the settlement of a period: a row saved again (the update) stores the other amounts
  ''' (tb_altriimpo) that the row holds, as its first save (the insert) does.
  ''' </summary>
  <Fact>
  Public Sub AggiornaTablipe_AggiornamentoScriveAltriImporti()
    Dim oCld As New CLDCGLIQI
    oCld.Init(NuovaApp())
    Dim pulisci As Action = Sub() oCld.ExecutePar("DELETE FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = 2039", CLE__APP.DBTIPO.DBAZI, Ditta)
    pulisci()
    Try
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tablipe WHERE 1 = 0")
      Dim dtr As DataRow = dtt.NewRow
      dtr!codditt = Ditta : dtr!tb_lipeanno = 2039 : dtr!tb_lipemese = 3 : dtr!tb_lipecodatti = 0 : dtr!tb_lpmentri = "M"
      dtr!tb_prodef = "D" : dtr!tb_tipoimp = "V" : dtr!tb_darielab = "N" : dtr!tb_altriimpo = 12.5D
      dtt.Rows.Add(dtr)
      Assert.True(oCld.AggiornaTablipe(Ditta, 2039, True, False, 3, dtt))
      dtr!tb_altriimpo = 20D
      Assert.True(oCld.AggiornaTablipe(Ditta, 2039, False, False, 3, dtt))
      Assert.Equal(20D, NTSCDec(oCld.OpenRecordsetPar("SELECT tb_altriimpo FROM tablipe WHERE codditt = @p0 AND tb_lipeanno = 2039 AND tb_lipemese = 3",
                                                      CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!tb_altriimpo))
    Finally
      pulisci()
    End Try
  End Sub
End Class
