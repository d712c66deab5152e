Imports Xunit

''' <summary>
''' 150: the extra-accounting due dates (CLETFSCEC on CLDTFSCEC), whose instalments come from the
''' payment terms through the common entity (CLELBMENU.CalcolaScad) that CLE__MENU hands it.
''' </summary>
Public Class TfscecTest
  Private Const Codpaga As Integer = 92671
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLETFSCEC
    Dim oApp As CLE__APP = NuovaApp()
    Dim oMenu As New CLE__MENU
    Assert.True(oMenu.Init(oApp))
    Dim oCle As New CLETFSCEC
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "SCADENEC", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Assert.True(oCle.LeggiDatiDitta(Ditta))
    Return oCle
  End Function

  <Fact>
  Public Sub CalcolaScadenzeDaCodpaga_RateDelPagamento()
    Dim oCle As CLETFSCEC = Entity()
    With oCle.oCldScec
      .ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Codpaga)
      ' Three instalments at 30, 60, 90 days end of month, by bank receipt; March is excluded and
      ' moves the later instalments with it.
      .ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, " &
                  "tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
                  "VALUES (@p0, 'RB 30-60-90 FM', 2, 2, 3, 30, 0, 30, 0, 3, 0, '0', 'N', 'S', ' ')", CLE__APP.DBTIPO.DBAZI, Codpaga)
    End With
    Try
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.CalcolaScadenzeDaCodpaga(Codpaga, New Date(2026, 1, 15).ToShortDateString, 1220D, dtt))
      Assert.Equal(3, dtt.Rows.Count)
      Assert.Equal(New Date(2026, 2, 28), NTSCDate(dtt.Rows(0)!xx_datsca))
      Assert.Equal(New Date(2026, 4, 30), NTSCDate(dtt.Rows(1)!xx_datsca))
      Assert.Equal(New Date(2026, 5, 31), NTSCDate(dtt.Rows(2)!xx_datsca))
      Dim dRata As Decimal = Math.Round(1220D / 3, oApp(oCle).NDecImporti, MidpointRounding.AwayFromZero)
      Assert.Equal(dRata, NTSCDec(dtt.Rows(0)!xx_importoda))
      Assert.Equal(dRata, NTSCDec(dtt.Rows(1)!xx_importoda))
      Assert.Equal(1220D - 2 * dRata, NTSCDec(dtt.Rows(2)!xx_importoda))
      For Each dtr As DataRow In dtt.Rows
        Assert.Equal(2, NTSCInt(dtr!xx_tippaga))
      Next
      Assert.Empty(lstMsg)
    Finally
      oCle.oCldScec.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Codpaga)
    End Try
  End Sub

  <Fact>
  Public Sub CalcolaScadenzeDaCodpaga_PagamentoInesistente()
    Dim oCle As CLETFSCEC = Entity()
    oCle.oCldScec.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Codpaga)
    Dim dtt As DataTable = Nothing
    Assert.False(oCle.CalcolaScadenzeDaCodpaga(Codpaga, New Date(2026, 1, 15).ToShortDateString, 1220D, dtt))
    Assert.Null(dtt)
    Assert.Contains(lstMsg, Function(s) s.Contains(Codpaga.ToString) AndAlso s.Contains("inesistente"))
  End Sub

  Private Function oApp(ByVal oCle As CLETFSCEC) As CLE__APP
    Return oCle.oApp
  End Function
End Class
