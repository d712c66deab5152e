Imports Xunit

''' <summary>001: the company registry's data layer (CLD__ANAZ), passing a saved company's shared registry data on.</summary>
Public Class AnazTest
  ''' <summary>
  ''' AggiornaAnagen as SalvaAnagen calls it for company ZZ001A, after shared registry code 90011 took the company's
  ''' name: the accounts linked to that code and the other company that shares it take the name; the company itself
  ''' is left out.
  ''' </summary>
  <Fact>
  Public Sub AggiornaAnagen_PassaIlNomeAiContiEAlleAltreDitte()
    Dim oCld As New CLD__ANAZ
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.ExecutePar("DELETE FROM anagen WHERE ag_codanag = 90011", CLE__APP.DBTIPO.DBAZI)
                              oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = 90011001", CLE__APP.DBTIPO.DBAZI, Ditta)
                              oCld.ExecutePar("DELETE FROM tabanaz WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, "ZZ001A", "ZZ001B")
                            End Sub
    Pulisci()
    Dim dbConn As System.Data.Common.DbConnection = Nothing
    Try
      oCld.ExecutePar("INSERT INTO anagen (ag_codanag, ag_descr1, ag_citta) VALUES (90011, 'Nome nuovo', 'Lodi')", CLE__APP.DBTIPO.DBAZI)
      oCld.ExecutePar("INSERT INTO tabanaz (codditt, tb_azcodanag, tb_azrags1) VALUES (@p0, 90011, 'Origine'), (@p1, 90011, 'Nome vecchio')", CLE__APP.DBTIPO.DBAZI, "ZZ001A", "ZZ001B")
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codanag) VALUES (@p0, 90011001, 'C', 'Nome vecchio', 90011)", CLE__APP.DBTIPO.DBAZI, Ditta)
      dbConn = oCld.ApriDB(CLE__APP.DBTIPO.DBAZI)
      Assert.True(oCld.AggiornaAnagen(CLN__STD.CStrSQL("ZZ001A"), "TABANAZ", 90011, 0, dbConn))
      Dim dtr As DataRow = oCld.OpenRecordsetPar("SELECT an_descr1, an_citta, an_opnome FROM anagra WHERE codditt = @p0 AND an_conto = 90011001", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)
      Assert.Equal("Nome nuovo", dtr!an_descr1.ToString)
      Assert.Equal("Lodi", dtr!an_citta.ToString)
      Assert.Equal(oCld.oApp.User.Nome, dtr!an_opnome.ToString)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT codditt, tb_azrags1 FROM tabanaz WHERE codditt IN (@p0, @p1) ORDER BY codditt", CLE__APP.DBTIPO.DBAZI, "ZZ001A", "ZZ001B")
      Assert.Equal("Origine", dtt.Rows(0)!tb_azrags1.ToString)
      Assert.Equal("Nome nuovo", dtt.Rows(1)!tb_azrags1.ToString)
    Finally
      If dbConn IsNot Nothing Then oCld.ChiudiDB(dbConn)
      Pulisci()
    End Try
  End Sub
End Class
