Imports Xunit

''' <summary>010: the chart of accounts' data layer (CLD__SOTC), deleting a chart account from the companies that use the chart.</summary>
Public Class SotcTest
  ''' <summary>
  ''' DeleteDataPDC of chart account 5001 of chart T010: the company whose linked account has no journal lines loses
  ''' it; the company whose linked account has some keeps it, unlinked from the chart account.
  ''' </summary>
  <Fact>
  Public Sub DeleteDataPDC_CancellaOScollegaIContiDelleDitte()
    Dim oCld As New CLD__SOTC
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.ExecutePar("DELETE FROM prinot WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
                              oCld.ExecutePar("DELETE FROM anagra WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
                              oCld.ExecutePar("DELETE FROM tabanaz WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
                            End Sub
    Pulisci()
    Try
      oCld.ExecutePar("INSERT INTO tabanaz (codditt, tb_azcodpcon) VALUES (@p0, 'T010'), (@p1, 'T010')", CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_pcconto) VALUES (@p0, 1001, 'G', 'Senza movimenti', 5001), (@p1, 1001, 'G', 'Con movimenti', 5001)",
                      CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
      oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto) VALUES (@p0, '2024-01-10', 1, 1, 1001)", CLE__APP.DBTIPO.DBAZI, "ZZ010B")
      Dim dtt As New DataTable
      dtt.Columns.Add("an_codpcon", GetType(String))
      dtt.Columns.Add("an_pcconto", GetType(Integer))
      Assert.True(oCld.DeleteDataPDC(dtt.Rows.Add("T010", 5001), 0))
      Dim dttA As DataTable = oCld.OpenRecordsetPar("SELECT codditt, an_pcconto FROM anagra WHERE codditt IN (@p0, @p1) ORDER BY codditt", CLE__APP.DBTIPO.DBAZI, "ZZ010A", "ZZ010B")
      Assert.Equal(1, dttA.Rows.Count)
      Assert.Equal("ZZ010B", dttA.Rows(0)!codditt.ToString)
      Assert.Equal(0, CInt(dttA.Rows(0)!an_pcconto))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>DeleteDataPDC with counterpart code 9107 deletes that code's tabcovp row, not the one whose account is 9107.</summary>
  <Fact>
  Public Sub DeleteDataPDC_CancellaLaContropartitaDelCodice()
    Dim oCld As New CLD__SOTC
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabcovp WHERE tb_codpcon = 'T010'")
    Try
      oCld.Execute("INSERT INTO tabcovp (tb_codcovp, tb_codpcon, tb_concove) VALUES (9107, 'T010', 5001), (9108, 'T010', 9107)")
      Dim dtt As New DataTable
      dtt.Columns.Add("an_codpcon", GetType(String))
      dtt.Columns.Add("an_pcconto", GetType(Integer))
      Assert.True(oCld.DeleteDataPDC(dtt.Rows.Add("T010", 5001), 9107))
      Dim dttC As DataTable = oCld.OpenRecordset("SELECT tb_codcovp FROM tabcovp WHERE tb_codpcon = 'T010'")
      Assert.Equal(1, dttC.Rows.Count)
      Assert.Equal(9108, CInt(dttC.Rows(0)!tb_codcovp))
    Finally
      oCld.Execute("DELETE FROM tabcovp WHERE tb_codpcon = 'T010'")
    End Try
  End Sub
End Class
