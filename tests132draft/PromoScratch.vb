Imports Xunit
Public Class PromoScratch
  <Fact>
  Public Sub Promo()
    Dim lst As New List(Of String)
    Dim oApp As CLE__APP = NuovaApp()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False, strTmp, strTmp, strTmp, s("DB_NAME"))
    Dim oComm As New CLELBMENU
    oComm.Init(oApp, Nothing, Nothing, "", False, "", "")
    Dim oCle As New CLECRGSOF
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lst.Add(e.TipoEvento & ":" & e.Message)
    oCle.Init(oApp, Nothing, oComm, "", False, "", "")
    oCle.strDittaCorrente = "DEMO"
    oCle.InitExt()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZ132ART','ZZ132OMG')")
    oCld.Execute("DELETE FROM tabrepr WHERE codditt = 'DEMO' AND tb_codrepr = 91320")
    For Each c As String In New String() {"ZZ132ART", "ZZ132OMG"}
      oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_gesfasi, ar_tipoopz, ar_blocco, ar_codtagl, ar_sostit, ar_clascon," &
                 " ar_gesubic, ar_geslotti, ar_gestmatr, ar_tipokit) VALUES ('DEMO', '" & c & "', 'Art " & c & "', 'PZ', 0, 1, 'N', ' ', 'N', 0, '', 0, 'N', 'N', 'N', ' ')")
    Next
    oCld.Execute("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_codart, tb_quantm, tb_quantn, tb_valmin, tb_tipopr, tb_scont1, tb_artomg, tb_datini, tb_datfin, tb_flnosconti) " &
                 "VALUES ('DEMO', 91320, 'Promo 132', 'ZZ132ART', 2, 1, 0, 'P', 10, 'ZZ132OMG', '2000-01-01', '2200-01-01', 'N')")
    Try
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriOfferta("DEMO", True, "!", 2096, "Q", 0, 0, ds))
      Assert.True(oCle.NuovoOfferta("DEMO", "!", 2096, "Q", 1, 0))
      oCle.dttET.Rows(0)!et_datdoc = New Date(2096, 3, 10)
      Dim dtr As DataRow = oCle.dttEC.NewRow
      oCle.dttEC.Rows.Add(dtr)
      dtr!ec_codart = "ZZ132ART" : dtr!ec_quant = 3D : dtr!ec_prezzo = 10D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join("|", lst))
      oCle.bModCCC = True
      oComm.CaricaPromozioni("DEMO", "BECRGSOF", 0, 0, New Date(2096, 3, 10), 10.3D, Nothing, 0, 0, 0, oCle.dttPromozioni, oCle.dsPromozioniOmaggi)
      Assert.Equal(1, oCle.dttPromozioni.Select("tb_codrepr = 91320").Length)
      Assert.True(oCle.ApplicaPromozioni(), String.Join("|", lst))
      Assert.Equal(91320, CInt(dtr!ec_codrepr1))
      Assert.Equal(10D, CDec(dtr!ec_scont1))
      Assert.Equal(27D, CDec(dtr!ec_valore))
      Assert.Equal(1, oCle.dttOmaggi.Rows.Count)
      oCle.AggiungiArticoliOmaggio()
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal("ZZ132OMG", oCle.dttEC.Rows(1)!ec_codart.ToString)
      Assert.True(oCle.AnnullaPromozioni(), String.Join("|", lst))
      Assert.Equal(1, oCle.dttEC.Select().Length)
      Assert.Equal(0, CInt(dtr!ec_codrepr1))
      Assert.True(False, String.Join(" | ", lst))
    Finally
      oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZ132ART','ZZ132OMG')")
      oCld.Execute("DELETE FROM tabrepr WHERE codditt = 'DEMO' AND tb_codrepr = 91320")
    End Try
  End Sub
End Class
