Imports Xunit

''' <summary>016: the configurator's unit conversion (CLDCPCONP.ConvQuantUMP) with the article's quantity formula (CLDLBMENU.FormulaVal).</summary>
Public Class CpconpTest
  Private Function Dati(ByRef oComm As CLDLBMENU) As CLDCPCONP
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCld As New CLDCPCONP
    oCld.Init(oApp)
    oComm = New CLDLBMENU
    oComm.Init(oApp)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
    Return oCld
  End Function

  Private Sub Articolo(ByVal oCld As CLDCPCONP, ByVal strCod As String, ByVal strUm2 As String, ByVal dConver As Decimal, ByVal strFormula As String)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_unmis, ar_confez2, ar_qtacon2, ar_unmis2, ar_conver, ar_formula, ar_um4) " &
                    "VALUES ('DEMO', @p0, 'PZ', 'CF', 12, @p1, @p2, @p3, 'MQ')", CLE__APP.DBTIPO.DBAZI, strCod, strUm2, dConver, strFormula)
  End Sub

  <Fact>
  Public Sub ConvQuantUMP_QuantitaDallaFormula()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Articolo(oCld, "ZZ016A", "KG", 1, "Mis1 * Mis2 * QtaUM")
    Articolo(oCld, "ZZ016B", "KG", 4, "(mis1 + MIS3) * 2 * QtaUM / Conver")
    Dim dQta As Decimal, bDaMisure As Boolean, strErr As String = ""
    Assert.True(oCld.ConvQuantUMP(oComm, "DEMO", "zz016a", "mq", 3D, 1.5D, 2D, 0D, dQta, bDaMisure, strErr, 3))
    Assert.Equal(9D, dQta)
    Assert.True(bDaMisure)
    Assert.True(oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016B", "MQ", 5D, 1.25D, 0D, 0.75D, dQta, bDaMisure, strErr, 3))
    Assert.Equal(5D, dQta)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
  End Sub

  <Fact>
  Public Sub ConvQuantUMP_ConversioneZero()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Articolo(oCld, "ZZ016C", "KG", 0, "QtaUM / Conver")
    Dim dQta As Decimal, bDaMisure As Boolean, strErr As String = ""
    ' The second unit with a conversion of 0 is refused with a message.
    Assert.False(oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016C", "KG", 10D, 0D, 0D, 0D, dQta, bDaMisure, strErr))
    Assert.Contains("Conversione unità di misura devono essere diversi da 0", strErr)
    ' A formula dividing by that conversion raises the error, with the formula named.
    Dim ex As NTSException = Assert.Throws(Of NTSException)(Function() oCld.ConvQuantUMP(oComm, "DEMO", "ZZ016C", "MQ", 10D, 0D, 0D, 0D, dQta, bDaMisure, strErr))
    Assert.Contains("divisione per zero", ex.Message)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart LIKE 'ZZ016%'")
  End Sub

  ''' <summary>
  ''' A neutral article that manages phases (ar_gesfasi 'S') and has a bill of materials, configured with one choice
  ''' (Genera_ArtConf_DistChiuse, level 0, its code by the numerator): the new article gets the neutral one's phase (the copy
  ''' names af_coddica, af_coddicv) and its bill's rows with their quantities (the copy names movdis's formula columns).
  ''' </summary>
  <Fact>
  Public Sub GeneraArtConf_FasiEDistintaDelNeutroCopiate()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Dim strNuovo As String = "016000001", nInst As Integer = 91601
    Dim pulisci As Action = Sub()
                              For Each strTab As String In New String() {"artfasi WHERE codditt = @p0 AND af_codart IN (@p1, @p2)", "artconf WHERE codditt = @p0 AND ac_codart IN (@p1, @p2)",
                                  "composix WHERE codditt = @p0 AND co_codart IN (@p1, @p2)", "compcax WHERE codditt = @p0 AND cca_codart IN (@p1, @p2)",
                                  "movdis WHERE codditt = @p0 AND md_coddb IN (@p1, @p2)", "distbas WHERE codditt = @p0 AND db_coddb IN (@p1, @p2)",
                                  "tabnuma WHERE codditt = @p0 AND tb_numtipo = 'AA' AND tb_numserie IN (@p1, @p2)",
                                  "artico WHERE codditt = @p0 AND ar_codart IN (@p1, @p2, 'ZZ016C1', 'ZZ016C2')"}
                                oCld.ExecutePar("DELETE FROM " & strTab, CLE__APP.DBTIPO.DBAZI, "DEMO", "ZZ016N", strNuovo)
                              Next
                              oCld.ExecutePar("DELETE FROM ttcompcax WHERE instid = @p0", CLE__APP.DBTIPO.DBAZI, nInst)
                            End Sub
    pulisci()
    Try
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesfasi, ar_ultfase, ar_gestser) VALUES (@p0, 'ZZ016N', 'Neutro a fasi', 'PZ', 'S', 10, 'A')", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO artfasi (codditt, af_codart, af_fase, af_descr) VALUES (@p0, 'ZZ016N', 10, 'Taglio')", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES (@p0, 'ZZ016C1', 'Vite', 'PZ'), (@p0, 'ZZ016C2', 'Colla', 'KG')", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO distbas (codditt, db_coddb, db_fantasma) VALUES (@p0, 'ZZ016N', 'N')", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_unmis, md_quant, md_ump, md_quantump) " &
                      "VALUES (@p0, 'ZZ016N', 1, 'ZZ016C1', 'PZ', 2, 'PZ', 2), (@p0, 'ZZ016N', 2, 'ZZ016C2', 'KG', 0.5, 'KG', 0.5)", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO artconf (codditt, ac_codart, ac_formgencod, ac_formgendes, ac_fpostcreaz) VALUES (@p0, 'ZZ016N', 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (@p0, 'AA', 'ZZ016N', 0, 16000000)", CLE__APP.DBTIPO.DBAZI, "DEMO")
      oCld.ExecutePar("INSERT INTO ttcompcax (instid, codditt, cca_codconf, cca_casid, cca_selez, cca_misura) VALUES (@p0, @p1, 'ZZ016N', 1, 'S', 0)", CLE__APP.DBTIPO.DBAZI, nInst, "DEMO")
      Dim strCodart As String = "", dPrezzo As Decimal, bRiciclato As Boolean, strLog As String = "", strMsg As String = ""
      Assert.True(oCld.Genera_ArtConf_DistChiuse(Nothing, Nothing, oComm, 0, Nothing, "DEMO", nInst, 5, New String() {""}, False, False, False, 9, False, False, True, "ZZ016N", "",
                  False, False, Today, New Date(2099, 12, 31), 0, 1, 0, 1D, 1D, Today, "Configurazione", "", 0, "", "", "", strCodart, dPrezzo, bRiciclato, strLog, strMsg), strLog)
      Assert.Equal(strNuovo, strCodart)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT af_fase, af_descr FROM artfasi WHERE codditt = @p0 AND af_codart = @p1", CLE__APP.DBTIPO.DBAZI, "DEMO", strNuovo)
      Assert.Equal("Taglio", CLN__STD.NTSCStr(Assert.Single(dtt.Rows)!af_descr))
      dtt = oCld.OpenRecordsetPar("SELECT md_codfigli, md_quant FROM movdis WHERE codditt = @p0 AND md_coddb = @p1 ORDER BY md_riga", CLE__APP.DBTIPO.DBAZI, "DEMO", strNuovo)
      Assert.Equal({"ZZ016C1 2", "ZZ016C2 0.5"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CLN__STD.NTSCStr(r!md_codfigli) & " " & CLN__STD.NTSCDec(r!md_quant).ToString("0.##", Globalization.CultureInfo.InvariantCulture)))
    Finally
      pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' LeggiTTCompcaxCodcas, by which a nested level of the configuration finds its branch in the caller's instance, on the
  ''' caller's connection and in its transaction: the row of the code written in that transaction is found.
  ''' </summary>
  <Fact>
  Public Sub LeggiTTCompcaxCodcas_SullaConnessioneDelChiamante()
    Dim oComm As CLDLBMENU = Nothing
    Dim oCld As CLDCPCONP = Dati(oComm)
    Dim nInst As Integer = 91602
    Dim dbConn As Common.DbConnection = oCld.ApriDB(CLE__APP.DBTIPO.DBAZI)
    Try
      oCld.ApriTrans(dbConn)
      oCld.ExecuteParConn("INSERT INTO ttcompcax (instid, codditt, cca_codconf, cca_casid, cca_codcas, cca_livello) VALUES (@p0, @p1, 'ZZ016N', 3, 'RAMO', 1)", dbConn, nInst, "DEMO")
      Dim dtt As DataTable = Nothing
      Assert.True(oCld.LeggiTTCompcaxCodcas(nInst, "DEMO", "RAMO", dtt, dbConn))
      Assert.Equal(3, CLN__STD.NTSCInt(Assert.Single(dtt.Rows.Cast(Of DataRow))!cca_casid))
    Finally
      If oCld.IsInTrans Then oCld.AnnullaTrans()
      dbConn.Close()
    End Try
  End Sub
End Class
