Imports Xunit

''' <summary>
''' 132: the quotations entity (CLECRGSOF on CLDCRGSOF of 367), made and initialised as its program
''' does (NTSIstanziaDll of BECRGSOF, Init with the common entity CLELBMENU, InitExt): a new
''' quotation with a row, saved and opened again; then the checks its save rests on.
''' </summary>
Public Class CrgsofTest
  Private Const Anno As Integer = 2096
  Private Const Serie As String = "Q"
  Private Const Codart As String = "ZZ132ART"
  Private Const Lead As Integer = 91320
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECRGSOF
    Dim oApp As CLE__APP = NuovaApp()
    ' The folders as the start gives them (RptDir "...\Rpt": the Word entity that InitExt makes finds its images beside it).
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False, strTmp, strTmp, strTmp, s("DB_NAME"))
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCRGSOF", "BECRGSOF", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLECRGSOF = CType(obj, CLECRGSOF)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_YESNO" Then e.RetValue = "YES"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLDCRGSOF)
    oCld.ExecutePar("DELETE FROM movoff WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testoff WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = '!' AND tb_numserie = @p0 AND tb_numcodl = @p1", CLE__APP.DBTIPO.DBAZI, Serie, Anno)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
  End Sub

  ''' <summary>A new quotation for the current operator (its number the counter's next one), ready for its header and rows.</summary>
  Private Function NuovaOfferta(ByVal oCle As CLECRGSOF, ByRef ds As DataSet) As Integer
    Assert.True(oCle.ApriOfferta(Ditta, True, "!", Anno, Serie, 0, 0, ds), String.Join(" | ", lstMsg))
    Dim lNumdoc As Integer = oCle.LegNuma("!", Serie, Anno)
    Assert.True(oCle.NuovoOfferta(Ditta, "!", Anno, Serie, lNumdoc, 0), String.Join(" | ", lstMsg))
    oCle.dttET.Rows(0)!et_datdoc = New Date(Anno, 3, 10)
    oCle.dttET.Rows(0)!et_datcons = New Date(Anno, 3, 20)
    Return lNumdoc
  End Function

  <Fact>
  Public Sub SalvaOfferta_NuovaConRiga_RiapertaEModificata()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_gesfasi, ar_tipoopz, ar_blocco, ar_codtagl, ar_sostit, ar_clascon," &
                 " ar_gesubic, ar_geslotti, ar_gestmatr, ar_tipokit) VALUES ('DEMO', @p0, 'Articolo offerta 132', 'PZ', 0, 1, 'N', ' ', 'N', 0, '', 0, 'N', 'N', 'N', ' ')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_codling, le_clascon, le_listino) VALUES ('DEMO', @p0, 'Lead offerta 132', 0, 0, 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Lead)
    Try
      ' A new quotation with a row, made through the entity's column handlers as the form makes it.
      Dim ds As DataSet = Nothing
      Dim lNumdoc As Integer = NuovaOfferta(oCle, ds)
      oCle.dttET.Rows(0)!et_codlead = Lead
      oCle.dttET.Rows(0)!et_oggetto = "Offerta di prova 132"
      Dim dtr As DataRow = oCle.dttEC.NewRow
      oCle.dttEC.Rows.Add(dtr)
      dtr!ec_codart = Codart
      dtr!ec_quant = 3D
      dtr!ec_prezzo = 10D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.Equal("Articolo offerta 132", dtr!ec_descr.ToString)
      Assert.Equal(30D, CDec(dtr!ec_valore))
      ' The entity's save of a new quotation stands behind the licence's expiry check (see the
      ' next test): its data class writes it as the entity hands it over after its checks.
      Assert.True(oCld.SalvaOfferta(oCle.dsShared, "N", False, "", False, False, False, True, False, 0, 0, 0, "", 0, 0))
      Assert.Equal(lNumdoc + 1, oCle.LegNuma("!", Serie, Anno))

      ' Opened again, changed and saved by the entity: the totals are computed and written.
      Dim oCle2 As CLECRGSOF = Entity()
      Dim ds2 As DataSet = Nothing
      Assert.True(oCle2.ApriOfferta(Ditta, False, "!", Anno, Serie, lNumdoc, 0, ds2), String.Join(" | ", lstMsg))
      Assert.Equal("Offerta di prova 132", oCle2.dttET.Rows(0)!et_oggetto.ToString)
      Assert.Equal(1, oCle2.dttEC.Rows.Count)
      oCle2.dttEC.Rows(0)!ec_quant = 5D
      Assert.True(oCle2.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle2.SalvaOfferta("N"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_totmerce, mo_quant, mo_valore FROM testoff INNER JOIN movoff ON testoff.codditt = movoff.codditt" &
                                                " AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord AND td_vers = mo_vers" &
                                                " WHERE testoff.codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1 AND td_numord = @p2", CLE__APP.DBTIPO.DBAZI, Anno, Serie, lNumdoc)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(5D, CDec(dtt.Rows(0)!mo_quant))
      Assert.Equal(50D, CDec(dtt.Rows(0)!mo_valore))
      Assert.Equal(50D, CDec(dtt.Rows(0)!td_totmerce))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub SalvaOfferta_RifiutaNumeroEsistenteEDataOltreLaChiave()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Pulisci(oCld)
    Try
      Dim ds As DataSet = Nothing
      Dim lNumdoc As Integer = NuovaOfferta(oCle, ds)
      ' A new quotation dated past the licence's expiry is not saved.
      Assert.False(oCle.SalvaOfferta("N"))
      Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT td_numord FROM testoff WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie).Rows.Count)
      ' A number already taken can't be opened as a new quotation.
      Assert.True(oCld.SalvaOfferta(oCle.dsShared, "N", False, "", False, False, False, True, False, 0, 0, 0, "", 0, 0))
      Assert.False(oCle.NuovoOfferta(Ditta, "!", Anno, Serie, lNumdoc, 0))
      Assert.Contains(lstMsg, Function(m) m.Contains("Esiste già un offerta"))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' The stamp duty of a quotation's totals (et_flboll "S") is that of the stamp settings (tabbotr): due
  ''' when the taxable of their exempt VAT codes passes their least amount, not on other codes.
  ''' </summary>
  <Fact>
  Public Sub CalcolaTotali_BolloDallaTabellaBolli()
    ' The VAT codes first: the entity keeps the company's codes from its start.
    Dim oCldB As New CLD__BASE
    oCldB.Init(NuovaApp())
    oCldB.Execute("DELETE FROM tabciva WHERE tb_codciva IN (91321, 91322)")
    oCldB.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (91321, 'Esente bollo 132', 0), (91322, 'Non imponibile 132', 0)")
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Pulisci(oCld)
    Dim dttBotr As DataTable = oCld.OpenRecordset("SELECT * FROM tabbotr")
    oCld.Execute("DELETE FROM tabbotr")
    oCld.Execute("INSERT INTO tabbotr (tb_codbotr, tb_arrot, tb_impftes, tb_impboes, tb_codesb_1) VALUES (1, 1, 50, 2.5, 91321)")
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_gesfasi, ar_tipoopz, ar_blocco, ar_codtagl, ar_sostit, ar_clascon," &
                 " ar_gesubic, ar_geslotti, ar_gestmatr, ar_tipokit) VALUES ('DEMO', @p0, 'Articolo esente 132', 'PZ', 91321, 1, 'N', ' ', 'N', 0, '', 0, 'N', 'N', 'N', ' ')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_codling, le_clascon, le_listino) VALUES ('DEMO', @p0, 'Lead offerta 132', 0, 0, 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Lead)
    Try
      Dim ds As DataSet = Nothing
      NuovaOfferta(oCle, ds)
      oCle.dttET.Rows(0)!et_codlead = Lead
      oCle.dttET.Rows(0)!et_flboll = "S"
      Dim dtr As DataRow = oCle.dttEC.NewRow
      oCle.dttEC.Rows.Add(dtr)
      dtr!ec_codart = Codart
      dtr!ec_quant = 6D
      dtr!ec_prezzo = 10D
      dtr!ec_codiva = 91321
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.CalcolaTotali())
      Assert.Equal(2.5D, CDec(oCle.dttET.Rows(0)!et_bolli))
      Assert.Equal(62.5D, CDec(oCle.dttET.Rows(0)!et_totdoc))
      ' Up to the least amount, or on a code the settings don't list, no duty.
      dtr!ec_quant = 5D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.CalcolaTotali())
      Assert.Equal(0D, CDec(oCle.dttET.Rows(0)!et_bolli))
      dtr!ec_quant = 6D
      dtr!ec_codiva = 91322
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.CalcolaTotali())
      Assert.Equal(0D, CDec(oCle.dttET.Rows(0)!et_bolli))
    Finally
      Pulisci(oCld)
      oCld.Execute("DELETE FROM tabbotr")
      For Each dtrB As DataRow In dttBotr.Rows
        dtrB.SetAdded()
      Next
      oCld.ScriviTabellaSemplice(Ditta, "tabbotr", dttBotr)
      oCld.Execute("DELETE FROM tabciva WHERE tb_codciva IN (91321, 91322)")
    End Try
  End Sub

  ''' <summary>The agents and carriers of a customer's destination (destdiv) reach the caller, who puts them on the header.</summary>
  <Fact>
  Public Sub GetAgenteVettoreDaDestdiv_AgentiEVettoriDellaDestinazione()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Const Conto As Integer = 91320
    oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_agente, dd_agente2, dd_vett, dd_vett2) VALUES ('DEMO', @p0, 1, 'Destinazione 132', 3, 4, 5, 6)", CLE__APP.DBTIPO.DBAZI, Conto)
    Try
      Dim nAgente, nAgente2, nVettore, nVettore2 As Integer
      Assert.True(oCle.GetAgenteVettoreDaDestdiv(Conto, 1, nAgente, nAgente2, nVettore, nVettore2), String.Join(" | ", lstMsg))
      Assert.Equal(New Integer() {3, 4, 5, 6}, New Integer() {nAgente, nAgente2, nVettore, nVettore2})
    Finally
      oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    End Try
  End Sub

  ''' <summary>Tax-inclusive pricing (et_scorpo) is refused on a header that has a currency: it stays "N".</summary>
  <Fact>
  Public Sub BeforeColUpdate_TESTA_et_scorpo_ConValutaRestaNo()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Pulisci(oCld)
    Try
      Dim ds As DataSet = Nothing
      NuovaOfferta(oCle, ds)
      ' The currency as an opened quotation holds it (its own column's checks not run).
      oCle.bNonValidare = True
      oCle.dttET.Rows(0)!et_valuta = 1
      oCle.bNonValidare = False
      oCle.dttET.Rows(0)!et_scorpo = "S"
      Assert.Equal("N", oCle.dttET.Rows(0)!et_scorpo.ToString)
      Assert.Contains(lstMsg, Function(m) m.Contains("Impossibile utilizzare la valuta quando è attivo lo scorporo"))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' The below-cost check of a new quotation's row (mode B, on the rows, against list 5): a row sold at 10 that costs 50 on
  ''' list 5 is refused; at 60 it is kept.
  ''' </summary>
  <Fact>
  Public Sub RecordSalva_RigaSottoCostoRifiutata()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Pulisci(oCld)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_gesfasi, ar_tipoopz, ar_blocco, ar_codtagl, ar_sostit, ar_clascon," &
                 " ar_gesubic, ar_geslotti, ar_gestmatr, ar_tipokit) VALUES ('DEMO', @p0, 'Articolo offerta 132', 'PZ', 0, 1, 'N', ' ', 'N', 0, '', 0, 'N', 'N', 'N', ' ')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto)" &
                    " VALUES ('DEMO', @p0, 5, 0, 0, 0, 0, 0, 0, '', 0, 0, 50, 'N')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_codling, le_clascon, le_listino) VALUES ('DEMO', @p0, 'Lead offerta 132', 0, 0, 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Lead)
    Try
      oCle.strTestSottoCosto = "B"
      oCle.strTestSottoCostoQuando = "A"
      oCle.strTestSottoCostoTipo = "5"
      Dim ds As DataSet = Nothing
      NuovaOfferta(oCle, ds)
      oCle.dttET.Rows(0)!et_codlead = Lead
      Dim dtr As DataRow = oCle.dttEC.NewRow
      oCle.dttEC.Rows.Add(dtr)
      dtr!ec_codart = Codart
      dtr!ec_quant = 1D
      dtr!ec_prezzo = 10D
      Assert.False(oCle.RecordSalva(0, False, Nothing))
      Assert.Contains(lstMsg, Function(m) m.Contains("è inferiore al listino costo") AndAlso m.Contains("Impossibile continuare"))
      lstMsg.Clear()
      dtr!ec_prezzo = 60D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
    Finally
      Pulisci(oCld)
      oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    End Try
  End Sub

  ''' <summary>
  ''' A lead whose customer keeps an exemption (a VAT code of rate 0) with a declaration of intent that ran out before the
  ''' new quotation's date: the lead typed on the quotation brings the customer's exemption (its own check reads it
  ''' from its short table name, "CIVA") and warns of the declaration.
  ''' </summary>
  <Fact>
  Public Sub BeforeColUpdate_TESTA_et_codlead_DichiarazioneScadutaPrimaDelDocumento()
    Dim oCle As CLECRGSOF = Entity()
    Dim oCld As CLDCRGSOF = oCle.oCldGsof
    Const Conto As Integer = 91320
    Pulisci(oCld)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 91323")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (91323, 'Esente dichiarazione 132', 0)")
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_blocco, an_valuta, an_porto, an_codese, an_numdic, an_scaddic)" &
                    " VALUES ('DEMO', @p0, 'C', 'Cliente esente 132', 'N', 0, 0, 91323, '7/2096', @p1)",
                    CLE__APP.DBTIPO.DBAZI, Conto, New Date(Anno, 1, 31))
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_codling, le_clascon, le_listino) VALUES ('DEMO', @p0, 'Lead esente 132', @p1, 0, 0, 0, 0)",
                    CLE__APP.DBTIPO.DBAZI, Lead, Conto)
    Try
      Dim ds As DataSet = Nothing
      NuovaOfferta(oCle, ds)
      oCle.dttET.Rows(0)!et_codlead = Lead
      Assert.Equal(91323, CInt(oCle.dttET.Rows(0)!et_codese))
      Assert.Equal("Esente dichiarazione 132", CStr(oCle.dttET.Rows(0)!xx_codese))
      Assert.Contains(lstMsg, Function(m) m.Contains("data scadenza della dichiarazione intenti"))
    Finally
      Pulisci(oCld)
      oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
      oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 91323")
    End Try
  End Sub
End Class
