Imports Xunit

''' <summary>
''' 143: the gift card movements (CLEREMOVG on CLERECORE of 373 and CLDREMOVG of 092), as FRMREMOVG
''' drives it: Init on MOVGIFT, ValidaGiftCard on the barcode read, ChiudiGiftCard.
''' </summary>
Public Class RemovgTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEREMOVG
    Dim oCle As New CLEREMOVG
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "MOVGIFT", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci(oCle.oCldMovg)
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLDREMOVG)
    oCld.Execute("DELETE FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ143GIFT'")
  End Sub

  Private Sub Carica(ByVal oCld As CLDREMOVG, ByVal lNum As Integer, ByVal dValore As Decimal, ByVal dtScad As Date)
    oCld.ExecutePar("INSERT INTO movgift (codditt, mg_nummov, mg_barcode, mg_codart, mg_valore, mg_valoreivato, mg_dtinizio, mg_dtscad, mg_dtmov, mg_fltipo) VALUES ('DEMO', " &
                 "@p0, 'ZZ143GIFT', 'GIFT50', @p1, @p2, @p3, @p4, @p5, 'C')", CLE__APP.DBTIPO.DBAZI, lNum, dValore, dValore * 1.22D, Today, dtScad, Now.AddMinutes(lNum Mod 10))
  End Sub

  <Fact>
  Public Sub ChiudiGiftCard_ScriveIlMovimentoDelResiduo()
    Dim oCle As CLEREMOVG = Entity()
    Try
      Carica(oCle.oCldMovg, 914301, 50D, Today.AddYears(1))
      Carica(oCle.oCldMovg, 914302, -20D, Today.AddYears(1))
      Dim dttMov As DataTable = Nothing
      Assert.True(oCle.ValidaGiftCard("ZZ143GIFT", dttMov))
      Assert.Equal(2, dttMov.Rows.Count)
      Assert.True(oCle.ChiudiGiftCard("B", "Chiusura di prova", dttMov))
      Dim dtt As DataTable = oCle.oCldMovg.OpenRecordset("SELECT mg_valore, mg_fltipo, mg_descr FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ143GIFT' AND mg_nummov NOT IN (914301, 914302)")
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(-30D, CDec(dtt.Rows(0)!mg_valore))
      Assert.Equal("B", dtt.Rows(0)!mg_fltipo.ToString)
      Assert.Equal("Chiusura di prova", dtt.Rows(0)!mg_descr.ToString)
    Finally
      Pulisci(oCle.oCldMovg)
    End Try
  End Sub

  <Fact>
  Public Sub ValidaGiftCard_SenzaMovimenti_Rifiutata()
    Dim oCle As CLEREMOVG = Entity()
    Dim dttMov As DataTable = Nothing
    Assert.False(oCle.ValidaGiftCard("ZZ143GIFT", dttMov))
    Assert.Contains(lstMsg, Function(s) s.Contains("non risulta movimentata"))
  End Sub

  <Fact>
  Public Sub ChiudiGiftCard_Scaduta_Rifiutata()
    Dim oCle As CLEREMOVG = Entity()
    Try
      Carica(oCle.oCldMovg, 914301, 50D, Today.AddDays(-1))
      Dim dttMov As DataTable = Nothing
      Assert.True(oCle.ValidaGiftCard("ZZ143GIFT", dttMov))
      Assert.False(oCle.ChiudiGiftCard("B", "Chiusura di prova", dttMov))
      Assert.Contains(lstMsg, Function(s) s.Contains("scaduta"))
      Assert.Equal(1, oCle.oCldMovg.OpenRecordset("SELECT mg_nummov FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ143GIFT'").Rows.Count)
    Finally
      Pulisci(oCle.oCldMovg)
    End Try
  End Sub
End Class
