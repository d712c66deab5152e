Imports Xunit

''' <summary>224: the spreading of a cost over the articles' price list conditions (CLEMGRIPC on CLDMGRIPC, part 286).</summary>
Public Class RipcTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEMGRIPC
    Dim oCle As New CLEMGRIPC
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Pulisci(oCle)
    With oCle.oCldRipc
      .Execute("INSERT INTO tablavo (codditt, tb_codlavo, tb_deslavo) VALUES ('DEMO', 9224, 'Lavorazione di prova')")
      .Execute("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist) VALUES ('DEMO', 9224, 'Carico di prova', 1)")
      .Execute("INSERT INTO artico (codditt, ar_codart, ar_unmis, ar_catlifo, ar_inesaur) VALUES ('DEMO', 'ZZ224A', 'PZ', 2, 'N'), ('DEMO', 'ZZ224B', 'PZ', 1, 'N')")
    End With
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCle As CLEMGRIPC)
    With oCle.oCldRipc
      .Execute("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codlavo = 9224")
      .Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'Z' AND mm_numdoc = 9224")
      .Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'Z' AND tm_numdoc = 9224")
      .Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ224%'")
      .Execute("DELETE FROM tabcaum WHERE tb_codcaum = 9224")
      .Execute("DELETE FROM tablavo WHERE codditt = 'DEMO' AND tb_codlavo = 9224")
    End With
  End Sub

  Private Function Elabora(ByVal oCle As CLEMGRIPC, ByVal strArticoli As String) As Boolean
    Return oCle.Elabora(1000D, 5, 9224, 0, "2026-02-01", "2026-01-01", "2026-01-31", False, "ar_codart LIKE '" & strArticoli & "'", False, False, False)
  End Function

  <Fact>
  Public Sub Elabora_RipartisceIlCostoSuiListini()
    Dim oCle As CLEMGRIPC = Entity()
    With oCle.oCldRipc
      .Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc) VALUES ('DEMO', 'Z', 2026, 'Z', 9224, '2026-01-15')")
      .Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_causale) VALUES " &
               "('DEMO', 'Z', 2026, 'Z', 9224, 1, 'ZZ224A', 10, 9224), ('DEMO', 'Z', 2026, 'Z', 9224, 2, 'ZZ224B', 30, 9224)")
      ' The condition A had so far is closed the day before the new one.
      .Execute("INSERT INTO listini (codditt, lc_codart, lc_codlavo, lc_conto, lc_coddest, lc_codvalu, lc_tipo, lc_listino, lc_unmis, lc_datagg, lc_datscad, lc_daquant, lc_aquant, lc_prezzo) " &
               "VALUES ('DEMO', 'ZZ224A', 9224, 0, 0, 0, ' ', 5, 'PZ', '2025-01-01', '2099-12-31', 0, 9999999999, 35)")
    End With
    Assert.True(oCle.edCodice_Validated(9224, ""))
    Assert.True(Elabora(oCle, "ZZ224%"))
    ' 1000 over A 10 x weight 2 and B 30 x weight 1: 20 a weighted unit, so A 40 and B 20.
    Dim dtt As DataTable = oCle.oCldRipc.OpenRecordset("SELECT lc_codart, lc_prezzo, lc_datscad FROM listini WHERE codditt = 'DEMO' AND lc_codlavo = 9224 AND lc_listino = 5 ORDER BY lc_codart, lc_datagg")
    Assert.Equal(3, dtt.Rows.Count)
    Assert.Equal(New Date(2026, 1, 31), CDate(dtt.Rows(0)!lc_datscad))
    Assert.Equal(40D, CDec(dtt.Rows(1)!lc_prezzo))
    Assert.Equal("ZZ224B", dtt.Rows(2)!lc_codart.ToString)
    Assert.Equal(20D, CDec(dtt.Rows(2)!lc_prezzo))
    Pulisci(oCle)
  End Sub

  <Fact>
  Public Sub Elabora_RifiutaSenzaArticoliOQuantita()
    Dim oCle As CLEMGRIPC = Entity()
    Assert.False(oCle.edCodice_Validated(9225, ""))
    Assert.Contains(lstMsg, Function(s) s.Contains("'9225'") AndAlso s.Contains("inesistente"))
    Assert.False(Elabora(oCle, "ZZ224NESSUNO%"))
    Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono articoli con le caratteristiche richieste"))
    ' Articles without movements in the period give nothing to spread over.
    Assert.False(Elabora(oCle, "ZZ224%"))
    Assert.Contains(lstMsg, Function(s) s.Contains("quantità equivalente totale è pari a zero"))
    Assert.Equal(0, oCle.oCldRipc.OpenRecordset("SELECT * FROM listini WHERE codditt = 'DEMO' AND lc_codlavo = 9224").Rows.Count)
    Pulisci(oCle)
  End Sub
End Class
