Imports Xunit

''' <summary>
''' 500/141: the work-centre rows (lavcent) of a production load (document "T") through CLEVEBOLL
''' on CLEMGDOCU, as FRMVEBOLL's "linked works" and its dialog FRMVELAVC make them
''' (ApriLavorazioniCollegateRiga, dsLavc with LavcentSetDataTable, LavcentRecordSalva,
''' LavcentTestPreCancella, SalvaLavorazioniCollegateRiga): saved with the document, read back,
''' deleted with it; a row on a work centre that does not exist is refused.
''' </summary>
Public Class VelavcTest
  Private Const Serie As String = "L"
  Private Const Anno As Integer = 2026
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each strTab As String In New String() {"testmag", "testmagc"}
      Sql("DELETE FROM " & strTab & " WHERE codditt = 'DEMO' AND tm_tipork IN ('T', 'U') AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Next
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork IN ('T', 'U') AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM lavcent WHERE codditt = 'DEMO' AND lce_anno = @p0 AND lce_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'T' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEL570A'")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEL570A'")
    Sql("DELETE FROM tabcent WHERE codditt = 'DEMO' AND tb_codcent = 9570")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 95700001")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9570, 9571)")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum IN (9570, 9571)")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9570")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9570")
    Sql("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9570")
  End Sub

  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") OrElse e.TipoEvento.StartsWith("MSG_NOYES") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo) VALUES ('DEMO', 'VEL570A', 'Prodotto finito', 'PZ', 'N')")
    Sql("INSERT INTO tabcent (codditt, tb_codcent, tb_descent, tb_magterz, tb_predomin, tb_ccodcontr) VALUES ('DEMO', 9570, 'Centro di prova', 0, 'M', 9570)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', 95700001, 'C', 'Conto dei carichi')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9570, 'Magazzino prodotti')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto, tb_flclavo) VALUES ('DEMO', 9571, 'Magazzino impegni', 95700001, ' ')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9571, 'Scarico a produzione', -1, 0, 0, 0, 0, 'N', 'S')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9570, 'Carico da produzione', 1, 0, 0, 0, 0, 'N', 'C')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9570, 'Carico produzione', 9570, 9570)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9570, 'Pagamento carichi')")
    Sql("INSERT INTO tabcove (codditt, tb_codcove, tb_descove) VALUES ('DEMO', 9570, 'Lavorazioni interne')")
  End Sub

  <Fact>
  Public Sub CaricoDiProduzione_LavorazioniSalvateECancellateColDocumento()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      oCle.dttET.Rows(0)!et_conto = 95700001
      oCle.dttET.Rows(0)!et_magaz = 9570
      oCle.dttET.Rows(0)!et_causale = 9570
      oCle.dttET.Rows(0)!et_tipobf = 9570
      oCle.dttET.Rows(0)!et_magimp = 9571
      oCle.dttET.Rows(0)!et_causcap = 9571
      oCle.dttET.Rows(0)!et_codpaga = 9570
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEL570A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      oCle.dttEC.Rows(0)!ec_quant = 2
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      ' The dialog of the row's works, as the screen opens it.
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriLavorazioniCollegateRiga(oCle.dttEC.Rows(0), ds), String.Join(" | ", lstMsg))
      ds.AcceptChanges()
      oCle.dsLavc = ds
      Assert.True(oCle.LavcentSetDataTable("DEMO", ds.Tables("LAVCENT")))
      Dim dtt As DataTable = ds.Tables("LAVCENT")
      dtt.Rows.Add(dtt.NewRow)
      dtt.Rows(0)!lce_codcent = 9571
      lstMsg.Clear()
      Assert.False(oCle.LavcentRecordSalva(0, False, Nothing))
      Assert.Contains(lstMsg, Function(m) m.Contains("inesistente"))
      dtt.Rows(0)!lce_codcent = 9570
      dtt.Rows(0)!lce_qtaes = 2
      Assert.True(oCle.LavcentRecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      dtt.Rows.Add(dtt.NewRow)
      dtt.Rows(1)!lce_codcent = 9570
      dtt.Rows(1)!lce_ornum = 7
      dtt.Rows(1)!lce_flevas = "S"
      Assert.True(oCle.LavcentRecordSalva(1, False, Nothing), String.Join(" | ", lstMsg))
      Assert.Equal(2, CLN__STD.NTSCInt(dtt.Rows(1)!lce_rigaa))
      Assert.Equal("Centro di prova", CLN__STD.NTSCStr(dtt.Rows(1)!xx_codcent))
      Assert.Equal(9570, CLN__STD.NTSCInt(dtt.Rows(1)!lce_controp))
      ' The second closes its order's phase: the operator, asked, keeps it; nothing stands past the last row.
      Assert.False(oCle.LavcentTestPreCancella(1))
      Assert.False(oCle.LavcentTestPreCancella(2))
      Assert.True(oCle.LavcentTestPreCancella(0))
      ' The grid takes the second off and hands it over.
      Dim dtrTolta As DataRow = dtt.Rows(1)
      dtrTolta.Delete()
      Assert.True(oCle.LavcentRecordSalva(1, True, dtrTolta))
      Assert.True(oCle.SalvaLavorazioniCollegateRiga(oCle.dttEC.Rows(0), ds), String.Join(" | ", lstMsg))
      ' Without an activation key the licence's expiry check refuses the new document; behind it (as
      ' CrgsofTest saves) the data class writes it, its works with it, as the entity handed it over.
      Assert.False(oCle.SalvaDocumento("N"))
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Dim strChiave As String = " FROM lavcent WHERE codditt = 'DEMO' AND lce_tipork = 'T' AND lce_anno = @p0 AND lce_serie = @p1 AND lce_numdoc = @p2"
      Dim dttDb As DataTable = Leggi("SELECT lce_riga, lce_rigaa, lce_codcent, lce_codart, lce_qtaes" & strChiave, Anno, Serie, lNum)
      Assert.Equal(1, dttDb.Rows.Count)
      Assert.Equal(1, CLN__STD.NTSCInt(dttDb.Rows(0)!lce_riga))
      Assert.Equal(1, CLN__STD.NTSCInt(dttDb.Rows(0)!lce_rigaa))
      Assert.Equal(9570, CLN__STD.NTSCInt(dttDb.Rows(0)!lce_codcent))
      Assert.Equal("VEL570A", CLN__STD.NTSCStr(dttDb.Rows(0)!lce_codart))
      ' Opened again, then deleted: its works go with it.
      Dim dsDoc As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "T", Anno, Serie, lNum, dsDoc), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(dsDoc), String.Join(" | ", lstMsg))
      Assert.Equal(1, oCle.dttLAVCENT.Rows.Count)
      Assert.True(oCle.SalvaDocumento("D"), String.Join(" | ", lstMsg))
      Assert.Equal(0, Leggi("SELECT lce_riga" & strChiave, Anno, Serie, lNum).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The works dialog holding a new row left empty ahead of one filled and saved: on closing it the filled
  ''' row goes back to the document row, the empty one is dropped.
  ''' </summary>
  <Fact>
  Public Sub SalvaLavorazioniCollegate_RigaVuotaDavantiAUnaSalvata()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      oCle.dttET.Rows(0)!et_conto = 95700001
      oCle.dttET.Rows(0)!et_magaz = 9570
      oCle.dttET.Rows(0)!et_causale = 9570
      oCle.dttET.Rows(0)!et_tipobf = 9570
      oCle.dttET.Rows(0)!et_magimp = 9571
      oCle.dttET.Rows(0)!et_causcap = 9571
      oCle.dttET.Rows(0)!et_codpaga = 9570
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEL570A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      oCle.dttEC.Rows(0)!ec_quant = 2
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriLavorazioniCollegateRiga(oCle.dttEC.Rows(0), ds), String.Join(" | ", lstMsg))
      ds.AcceptChanges()
      oCle.dsLavc = ds
      Assert.True(oCle.LavcentSetDataTable("DEMO", ds.Tables("LAVCENT")))
      Dim dtt As DataTable = ds.Tables("LAVCENT")
      dtt.Rows.Add(dtt.NewRow)
      dtt.Rows.Add(dtt.NewRow)
      dtt.Rows(1)!lce_codcent = 9570
      dtt.Rows(1)!lce_qtaes = 2
      Assert.True(oCle.LavcentRecordSalva(1, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.SalvaLavorazioniCollegateRiga(oCle.dttEC.Rows(0), ds), String.Join(" | ", lstMsg))
      Dim aLav() As DataRow = oCle.dttLAVCENT.Select("lce_riga = 1")
      Assert.Single(aLav)
      Assert.Equal(9570, CLN__STD.NTSCInt(aLav(0)!lce_codcent))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
