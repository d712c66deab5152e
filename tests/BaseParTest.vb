Imports Xunit

''' <summary>
''' 104 CLD__BASE: the members that the data parts call as base members and that no window's test reaches, with
''' their values as parameters: counterpart account, table cache date, VAT settlements made
''' void, account type, provisional analytic rows of a document.
''' </summary>
Public Class BaseParTest
  Private Const K As Integer = 9096

  <Fact>
  Public Sub MembriBase_LeggonoEScrivonoLeRighe()
    Dim oCld As New CLDCGDIST
    oCld.Init(NuovaApp())
    Dim db As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI
    Dim aTab As String() = {"tabcove WHERE codditt = 'DEMO' AND tb_codcove = @p0", "dbcache WHERE dbc_tabella = @p3", "tablipe WHERE codditt = 'DEMO' AND tb_lipeanno = @p1",
      "tabmast WHERE tb_codpcon = ' ' AND tb_codmast = @p0", "anagra WHERE codditt = 'DEMO' AND an_conto = @p2",
      "priana2 WHERE codditt = 'DEMO' AND pa2_mmnumdoc = @p0", "testmag WHERE codditt = 'DEMO' AND tm_numdoc = @p0", "movmag WHERE codditt = 'DEMO' AND mm_numdoc = @p0",
      "anacent2 WHERE codditt = 'DEMO' AND anc2_conto = @p2"}
    Dim Pulisci = Sub()
                    For Each s As String In aTab
                      oCld.ExecutePar("DELETE FROM " & s, db, K, 2096, K * 10000 + 1, "TAB" & K)
                    Next
                  End Sub
    Pulisci()
    Try
      oCld.ExecutePar("INSERT INTO tabcove (codditt, tb_codcove, tb_concove) VALUES ('DEMO', @p0, @p1)", db, K, 1234)
      Assert.Equal(1234, oCld.TrovaContoDaCodcontr("DEMO", K))

      oCld.DBCacheAggDBCacheDate("tab" & K)
      oCld.DBCacheAggDBCacheDate("tab" & K)
      Assert.Equal(1, oCld.OpenRecordsetPar("SELECT dbc_data FROM dbcache WHERE dbc_tabella = @p0 AND dbc_data IS NOT NULL", db, "TAB" & K).Rows.Count)

      ' February 2096 changed VAT: March's settlement is made void, January's stays.
      oCld.ExecutePar("INSERT INTO tablipe (codditt, tb_lipeanno, tb_lipemese, tb_prodef, tb_dataliq) VALUES ('DEMO', @p0, 1, 'P', @p1), ('DEMO', @p0, 3, 'P', @p1)", db, 2096, New Date(2096, 4, 16))
      Assert.True(oCld.InvalidaLiqIVA("DEMO", "15/02/2096"))
      Dim dttLipe As DataTable = oCld.OpenRecordsetPar("SELECT tb_dataliq FROM tablipe WHERE codditt = 'DEMO' AND tb_lipeanno = @p0 ORDER BY tb_lipemese", db, 2096)
      Assert.Equal(New Date(2096, 4, 16), CDate(dttLipe.Rows(0)!tb_dataliq))
      Assert.Equal(New Date(1900, 1, 1), CDate(dttLipe.Rows(1)!tb_dataliq))

      oCld.ExecutePar("INSERT INTO tabmast (tb_codpcon, tb_codmast, tb_tipomast) VALUES (' ', @p0, 'K')", db, K)
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_codmast) VALUES ('DEMO', @p0, @p1)", db, K * 10000 + 1, K)
      Assert.Equal("K", oCld.RitornaTipoConto(K * 10000 + 1, "DEMO"))

      ' A line with a contra account split 100% on analytic account 5: one provisional row, again when rewritten.
      oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto) VALUES ('DEMO', 'B', 2096, ' ', @p0, @p1)", db, K, K * 10000 + 1)
      oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_controp, mm_valore, mm_quant, mm_codart)" &
                      " VALUES ('DEMO', 'B', 2096, ' ', @p0, 1, @p1, 100, 2, 'X')", db, K, K * 10000 + 1)
      oCld.ExecutePar("INSERT INTO anacent2 (codditt, anc2_conto, anc2_contoca, anc2_perc) VALUES ('DEMO', @p0, 5, 100)", db, K * 10000 + 1)
      For i As Integer = 1 To 2
        Assert.True(oCld.ScriviPriana2DaTestmag("DEMO", "B", 2096, " ", K, "10/03/2096", Nothing, 0))
        Dim dttPa2 As DataTable = oCld.OpenRecordsetPar("SELECT pa2_conto, pa2_importoda FROM priana2 WHERE codditt = 'DEMO' AND pa2_mmnumdoc = @p0", db, K)
        Assert.Equal(1, dttPa2.Rows.Count)
        Assert.Equal(100D, CDec(dttPa2.Rows(0)!pa2_importoda))
      Next
    Finally
      Pulisci()
    End Try
  End Sub
End Class
