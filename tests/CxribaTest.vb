Imports Xunit

''' <summary>154: the analytic budget's data layer (CLDCXRIBA), the budget's allocated rows and their totals recomputed.</summary>
Public Class CxribaTest
  ''' <summary>
  ''' AggCaBudget of January 2024 for the budget of company ZZ154 (destination by company): the progressive total row
  ''' of the scheme takes the value and quantity of the value row before it.
  ''' </summary>
  <Fact>
  Public Sub AggCaBudget_RigaDiTotaleProgressivo()
    Dim oCld As New CLDCXRIBA
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.ExecutePar("DELETE FROM cabudget WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, "ZZ154")
                              oCld.ExecutePar("DELETE FROM caschebud WHERE pb_coddica = 'D154'", CLE__APP.DBTIPO.DBAZI)
                              oCld.ExecutePar("DELETE FROM tabtcdc WHERE tb_codtcdc = 154", CLE__APP.DBTIPO.DBAZI)
                              oCld.ExecutePar("DELETE FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, "ZZ154")
                            End Sub
    Pulisci()
    Try
      oCld.ExecutePar("INSERT INTO tabanaz (codditt, tb_azcodgrua) VALUES (@p0, 154)", CLE__APP.DBTIPO.DBAZI, "ZZ154")
      oCld.ExecutePar("INSERT INTO tabtcdc (tb_codtcdc, tb_tipork) VALUES (154, 'Y')", CLE__APP.DBTIPO.DBAZI)
      oCld.ExecutePar("INSERT INTO caschebud (pb_tipork, pb_codgrua, pb_escompg, pb_rev, pb_codtcdc, pb_coddica, pb_riga, pb_tipovoc, pb_darave, pb_ordin) VALUES" &
                      " ('Y', 154, 2024, 1, 154, 'D154', 1, 'I', 'D', 1), ('Y', 154, 2024, 1, 154, 'D154', 2, 'T', 'D', 2)", CLE__APP.DBTIPO.DBAZI)
      oCld.ExecutePar("INSERT INTO cabudget (codditt, bu_tipork, bu_codgrua, bu_escompg, bu_rev, bu_codtcdc, bu_coddica, bu_riga, bu_anno, bu_mese, bu_val, bu_qta, bu_tipovoc) VALUES" &
                      " (@p0, 'Y', 154, 2024, 1, 154, 'D154', 1, 2024, 1, 100, 5, 'I'), (@p0, 'Y', 154, 2024, 1, 154, 'D154', 2, 2024, 1, 0, 0, 'R')", CLE__APP.DBTIPO.DBAZI, "ZZ154")
      Assert.True(oCld.AggCaBudget("ZZ154", 154, 2024, 1, "01/01/2024", "31/01/2024", "Y", ""))
      Dim dtr As DataRow = oCld.OpenRecordsetPar("SELECT bu_val, bu_qta FROM cabudget WHERE codditt = @p0 AND bu_riga = 2", CLE__APP.DBTIPO.DBAZI, "ZZ154").Rows(0)
      Assert.Equal(100D, CLN__STD.NTSCDec(dtr!bu_val))
      Assert.Equal(5D, CLN__STD.NTSCDec(dtr!bu_qta))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
