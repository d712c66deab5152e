Imports Xunit

''' <summary>
''' 139: the data-warehouse analyses entity (CLEDWQVDA on CLE__BASE, its data class CLDDWQVDA of
''' 364 and the common entity CLELBMENU as oCleComm), driven as its screen would: scenario,
''' dimension grids, a filter, then the query (CreaQuery) on the fact table dwarehe.
''' </summary>
Public Class DwqvdaTest
  Private Const Scenario As Integer = 9139
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEDWQVDA
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oCle As New CLEDWQVDA
    Assert.True(oCle.Init(oApp, Nothing, oComm, "DWQVDA", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  ''' <summary>A scenario with an article dimension, a date dimension and a quantity fact, and four fact rows.</summary>
  Private Sub CreaDati(ByVal oCld As CLD__BASE)
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabscen (tb_codscen, tb_desscen, tb_from) VALUES (@p0, 'Prova 139', '')", CLE__APP.DBTIPO.DBAZI, Scenario)
    Dim strIns As String = "INSERT INTO tabdime (tb_scenario, tb_coddimd, tb_desdimd, tb_gruppo, tb_fieldname, tb_fieldnamd, tb_alias, tb_tipo, tb_ndec, tb_flcombo)" &
                           " VALUES (@p0, @p1, @p2, @p3, @p4, '', @p5, @p6, '0', 'N')"
    oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Scenario, 1, "Articolo", 2, "dwarehe.dw_codart", "Articolo", "S")
    oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Scenario, 2, "Data movimento", 3, "dwarehe.dw_datmov", "Data", "D")
    oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Scenario, 3, "Quantita", 5, "dwarehe.dw_quant", "Quantita", "Q")
    Dim strFatto As String = "INSERT INTO dwarehe (codditt, dw_scenario, dw_codart, dw_datmov, dw_quant) VALUES (@p0, @p1, @p2, @p3, @p4)"
    oCld.ExecutePar(strFatto, CLE__APP.DBTIPO.DBAZI, Ditta, Scenario, "DW139A", New Date(2026, 1, 10), 2D)
    oCld.ExecutePar(strFatto, CLE__APP.DBTIPO.DBAZI, Ditta, Scenario, "DW139A", New Date(2026, 2, 1), 3D)
    oCld.ExecutePar(strFatto, CLE__APP.DBTIPO.DBAZI, Ditta, Scenario, "DW139B", New Date(2026, 1, 15), 5D)
    oCld.ExecutePar(strFatto, CLE__APP.DBTIPO.DBAZI, Ditta, Scenario, "DW139B", New Date(2025, 12, 1), 7D)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM dwarehe WHERE codditt = @p0 AND dw_scenario = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Scenario)
    oCld.ExecutePar("DELETE FROM tabdime WHERE tb_scenario = @p0", CLE__APP.DBTIPO.DBAZI, Scenario)
    oCld.ExecutePar("DELETE FROM tabscen WHERE tb_codscen = @p0", CLE__APP.DBTIPO.DBAZI, Scenario)
  End Sub

  ''' <summary>Opens the analysis of the scenario as the screen does: scenarios, dimensions, the five grids, filters, calculated fields.</summary>
  Private Sub Apri(ByVal oCle As CLEDWQVDA)
    Dim ds As DataSet = Nothing
    Assert.True(oCle.Apri(Ditta, ds), String.Join(" | ", lstMsg))
    oCle.nTipoScenario = Scenario
    oCle.lCoddwim = 91390
    oCle.stredStatistica = "Prova 139"
    Assert.True(oCle.CheckTabscen(), String.Join(" | ", lstMsg))
    oCle.CaricaTabdimeBlock()
    Assert.Equal("Prova 139", oCle.GetDescrTabscen(Scenario))
    Dim dsDime As DataSet = Nothing, dsDati As DataSet = Nothing, dsPer As DataSet = Nothing, dsCli As DataSet = Nothing
    Dim dsPro As DataSet = Nothing, dsDocu As DataSet = Nothing, dsFil As DataSet = Nothing, dsCalc As DataSet = Nothing
    Assert.True(oCle.GetTabdime(dsDime), String.Join(" | ", lstMsg))
    Assert.True(oCle.CaricaGriDati(dsDati), String.Join(" | ", lstMsg))
    Assert.True(oCle.CaricaGriPer(dsPer), String.Join(" | ", lstMsg))
    Assert.True(oCle.CaricaGriCliFor(dsCli), String.Join(" | ", lstMsg))
    Assert.True(oCle.CaricaGriPro(dsPro), String.Join(" | ", lstMsg))
    Assert.True(oCle.CaricaGriDocu(dsDocu), String.Join(" | ", lstMsg))
    oCle.CaricaFiltri(dsFil)
    oCle.CaricaCalc(dsCalc)
  End Sub

  <Fact>
  Public Sub CreaQuery_ArticoliPerQuantitaNelPeriodoFiltrato()
    Dim oCle As CLEDWQVDA = Entity()
    CreaDati(oCle.oCldQvda)
    Try
      Apri(oCle)
      ' The article (products grid) and the quantity (data grid) are selected.
      oCle.dsProShared.Tables("TABDIME").Select("pro_coddimd = 1")(0)!xx_proselez = "S"
      oCle.dsDatiShared.Tables("TABDIME").Select("dat_coddimd = 3")(0)!xx_datselez = "S"
      ' A filter on the date dimension: January 2026.
      oCle.lInfiCoddimd = 2
      oCle.nInfiEditmode = 0
      Assert.True(oCle.AggioFiltri("N", "N", "T", "01/01/2026", "31/01/2026", "", "Data", False, False, "", ""))
      Assert.True(oCle.CreaQuery())
      Dim dtt As DataTable = oCle.dsDwarehe.Tables("DWAREHE")
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal("DW139A", dtt.Rows(0)!Articolo.ToString)
      Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(0)!Quantita))
      Assert.Equal("DW139B", dtt.Rows(1)!Articolo.ToString)
      Assert.Equal(5D, CLN__STD.NTSCDec(dtt.Rows(1)!Quantita))
      Assert.Contains("dw_scenario = @p1", oCle.strSQLH)
    Finally
      Pulisci(oCle.oCldQvda)
    End Try
  End Sub

  <Fact>
  Public Sub CreaQuery_NienteSelezionatoONessunDato()
    Dim oCle As CLEDWQVDA = Entity()
    CreaDati(oCle.oCldQvda)
    Try
      Apri(oCle)
      ' Nothing selected in the grids.
      Assert.False(oCle.CreaQuery())
      Assert.Contains(lstMsg, Function(s) s.Contains("Selezionare almeno un dato dalle griglie"))
      ' Selected, but the filter leaves no fact row.
      oCle.dsProShared.Tables("TABDIME").Select("pro_coddimd = 1")(0)!xx_proselez = "S"
      oCle.lInfiCoddimd = 1
      oCle.nInfiEditmode = 0
      Assert.True(oCle.AggioFiltri("N", "N", "U", "NONCE", "", "", "Articolo", False, False, "", ""))
      Assert.False(oCle.CreaQuery())
      Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono dati con le caratteristiche richieste"))
    Finally
      Pulisci(oCle.oCldQvda)
    End Try
  End Sub
End Class
