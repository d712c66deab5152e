Imports Xunit

''' <summary>
''' 141/500: contracts and promotions on a DDT (CLEVEBOLL on CLEMGDOCU, what the contracts tab of
''' FRMVEBOLL calls; the load-contracts button is tried on an order, OrgsorContrattiFormTest), behind
''' the purchase check of the module of contracts and commercial conditions (bModCCC, not in the
''' licence): the customer's contract loaded as the promotions' date is typed, a promotion on an
''' article applied to its row and saved, its free goods added, the promotions taken off, a
''' contract excluded.
''' </summary>
Public Class VebollContrattiTest
  Private Const Serie As String = "P"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95170001
  Private lstMsg As New List(Of String)
  Private strRisposta As String = "NO"
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1)", Cliente, Cliente + 1)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEB517A', 'VEB517B')")
    Sql("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart IN ('VEB517A', 'VEB517B')")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9517")
    Sql("DELETE FROM refites WHERE codditt = 'DEMO' AND ret_codtes IN (9517, 9518, 9519)")
    Sql("DELETE FROM tabrepr WHERE codditt = 'DEMO' AND tb_codrepr = 9517")
  End Sub

  ''' <summary>
  ''' The entity as the program makes it, with the contracts' module taken as bought; a customer
  ''' with its contract 9517 (another customer's 9518, its own 9519 expired), two articles priced in
  ''' list 1 and a promotion 9517 on the first: 10% off from 2 pieces, one piece of the second free.
  ''' </summary>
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
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = strRisposta
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Assert.False(oCle.bModCCC)
    oCle.bModCCC = True
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9517, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_listino) VALUES ('DEMO', @p0, 'C', 'Cliente contratti', 1), ('DEMO', @p1, 'C', 'Altro cliente', 1)", Cliente, Cliente + 1)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEB517A', 'Articolo in promozione', 'PZ', 9517, 'N'), ('DEMO', 'VEB517B', 'Articolo omaggio', 'PZ', 9517, 'N')")
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "('DEMO', 'VEB517A', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 10, 'N', 0, ' '), ('DEMO', 'VEB517B', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 4, 'N', 0, ' ')")
    Sql("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_conto, ret_coddest, ret_dtscad) VALUES ('DEMO', 9517, 'Contratto 517', @p0, 0, NULL)," &
        " ('DEMO', 9518, 'Contratto altro cliente', @p1, 0, NULL), ('DEMO', 9519, 'Contratto scaduto', @p0, 0, '2025-12-31')", Cliente, Cliente + 1)
    Sql("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_quantm, tb_scont1, tb_artomg, tb_quantn) VALUES ('DEMO', 9517, 'Promo 517', 'S', 'VEB517A', 2, 10, 'VEB517B', 1)")
  End Sub

  ''' <summary>A new DDT for the customer, its promotions' date typed (which loads its contracts), with rows of 2 x VEB517A and 3 x VEB517B.</summary>
  Private Sub NuovoConRighe()
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttETC.Rows(0)!tm_datpromo = New Date(Anno, 3, 10)
    For Each r As Object() In New Object()() {New Object() {"VEB517A", 2D}, New Object() {"VEB517B", 3D}}
      Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      Dim n As Integer = oCle.dttEC.Rows.Count - 1
      oCle.dttEC.Rows(n)!ec_codart = r(0)
      oCle.dttEC.Rows(n)!ec_quant = r(1)
      Assert.True(oCle.RecordSalva(n, False, Nothing), String.Join(" | ", lstMsg))
    Next
  End Sub

  ''' <summary>
  ''' The contract of the customer in force on the date is in the first slot with its description
  ''' (the other customer's and the expired one are not), its promotion loaded; applied, the row of
  ''' the article takes the promotion's discount and code (the other row stays), the promotion
  ''' stands out in its grid; the DDT saved behind the licence's expiry check by the data class
  ''' keeps them in movmag and testmagc.
  ''' </summary>
  <Fact>
  Public Sub ContrattoEPromozione_ApplicateAlDdtESalvate()
    Prepara()
    Try
      NuovoConRighe()
      Dim dtrC As DataRow = oCle.dttETC.Rows(0)
      Assert.Equal(9517, CLN__STD.NTSCInt(dtrC!tm_codtes))
      Assert.Equal("Contratto 517", CLN__STD.NTSCStr(dtrC!xx_codtes))
      Assert.Equal(0, CLN__STD.NTSCInt(dtrC!tm_codtes2))
      Assert.Equal(1, oCle.dttPromozioni.Rows.Count)
      Assert.Contains(lstMsg, Function(m) m.StartsWith("CaricaGrigliaPromozioni"))
      Assert.True(oCle.ApplicaPromozioni(), String.Join(" | ", lstMsg))
      Dim dtrA As DataRow = oCle.dttEC.Rows(0)
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrA!ec_scont1))
      Assert.Equal(9517, CLN__STD.NTSCInt(dtrA!ec_codrepr1))
      Assert.Equal(18D, CLN__STD.NTSCDec(dtrA!ec_valore))
      Assert.Equal(0D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_scont1))
      Assert.Equal(30D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totmerce))
      Assert.Equal(Drawing.Color.MistyRose.ToArgb, CLN__STD.NTSCInt(oCle.dttPromozioni.Rows(0)!backcolor_row))
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Leggi("SELECT mm_scont1, mm_codrepr1, mm_valore FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1 AND mm_codart = 'VEB517A'", Anno, Serie)
      Assert.Equal(10D, CLN__STD.NTSCDec(dtt.Rows(0)!mm_scont1))
      Assert.Equal(9517, CLN__STD.NTSCInt(dtt.Rows(0)!mm_codrepr1))
      Assert.Equal(18D, CLN__STD.NTSCDec(dtt.Rows(0)!mm_valore))
      Assert.Equal(9517, CLN__STD.NTSCInt(Leggi("SELECT tm_codtes FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie).Rows(0)!tm_codtes))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Without a customer the contracts loaded empty the slots (a contract typed goes) and no
  ''' promotion is loaded; the promotions are not applied to a document without rows, nor while a
  ''' row lacks its article: the code says so and nothing changes.
  ''' </summary>
  <Fact>
  Public Sub SenzaClienteORighe_NienteContrattiNePromozioni()
    Prepara()
    Try
      Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
      oCle.dttETC.Rows(0)!tm_codtes = 9517
      Assert.Equal(9517, CLN__STD.NTSCInt(oCle.dttETC.Rows(0)!tm_codtes))
      Assert.True(oCle.CaricaContrattiCliente())
      Assert.Equal(0, CLN__STD.NTSCInt(oCle.dttETC.Rows(0)!tm_codtes))
      Assert.Equal(0, oCle.dttPromozioni.Rows.Count)
      oCle.dttET.Rows(0)!et_conto = Cliente
      Assert.False(oCle.ApplicaPromozioni())
      Assert.Contains(lstMsg, Function(m) m.Contains("inserire almeno una riga nel corpo"))
      NuovoConRighe()
      oCle.dttEC.Rows(1)!ec_codart = ""
      lstMsg.Clear()
      Assert.False(oCle.ApplicaPromozioni())
      Assert.Contains(lstMsg, Function(m) m.Contains("indicare il codice articolo"))
      Assert.Contains(lstMsg, Function(m) m.Contains("Non è possibile calcolare le promozione"))
      Assert.Equal(0D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_scont1))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The free goods of the promotion applied, proposed to the screen, become a row of their own
  ''' after the others: the gift article, its quantity, no price, marked with the promotion.
  ''' </summary>
  <Fact>
  Public Sub Omaggio_AggiuntoComeRiga()
    Prepara()
    Try
      NuovoConRighe()
      Assert.True(oCle.ApplicaPromozioni(), String.Join(" | ", lstMsg))
      Assert.Contains(lstMsg, Function(m) m.StartsWith("MostraPropostaOmaggi"))
      Assert.Equal(1, oCle.dttOmaggi.Rows.Count)
      Assert.True(oCle.AggiungiArticoliOmaggio(), String.Join(" | ", lstMsg))
      Assert.Equal(3, oCle.dttEC.Rows.Count)
      Dim dtrO As DataRow = oCle.dttEC.Rows(2)
      Assert.Equal("VEB517B", CLN__STD.NTSCStr(dtrO!ec_codart))
      Assert.Equal("O", CLN__STD.NTSCStr(dtrO!ec_tiporiga))
      Assert.Equal(1D, CLN__STD.NTSCDec(dtrO!ec_quant))
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrO!ec_prezzo))
      Assert.Equal(9517, CLN__STD.NTSCInt(dtrO!ec_codrepr1))
      Assert.Equal(3, CLN__STD.NTSCInt(dtrO!ec_riga))
      Assert.Equal(30D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totmerce))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>Taking the promotions off gives the row its discount and value from the conditions again and drops the free goods' row; the totals follow.</summary>
  <Fact>
  Public Sub AnnullaPromozioni_RipristinaLeRighe()
    Prepara()
    Try
      NuovoConRighe()
      Assert.True(oCle.ApplicaPromozioni(), String.Join(" | ", lstMsg))
      Assert.True(oCle.AggiungiArticoliOmaggio(), String.Join(" | ", lstMsg))
      Assert.True(oCle.AnnullaPromozioni(), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Select().Length)
      Dim dtrA As DataRow = oCle.dttEC.Rows(0)
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrA!ec_scont1))
      Assert.Equal(0, CLN__STD.NTSCInt(dtrA!ec_codrepr1))
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrA!ec_prezzo))
      Assert.Equal(20D, CLN__STD.NTSCDec(dtrA!ec_valore))
      Assert.Equal(32D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totmerce))
      Assert.Equal(-1, CLN__STD.NTSCInt(oCle.dttPromozioni.Rows(0)!backcolor_row))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Excluding the contract asks first: refused, the contract and the promotion applied stay;
  ''' confirmed, its slot and description empty and the promotion is taken off the row.
  ''' </summary>
  <Fact>
  Public Sub CancellaContratto_ChiedeEToglieLePromozioni()
    Prepara()
    Try
      NuovoConRighe()
      Assert.True(oCle.ApplicaPromozioni(), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.CancellaContratto(""))
      Assert.Contains(lstMsg, Function(m) m.Contains("Escludere il contratto 9517 - 'Contratto 517' da questo documento?"))
      Assert.Equal(9517, CLN__STD.NTSCInt(oCle.dttETC.Rows(0)!tm_codtes))
      Assert.Equal(10D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_scont1))
      strRisposta = "YES"
      Assert.True(oCle.CancellaContratto(""))
      Assert.Equal(0, CLN__STD.NTSCInt(oCle.dttETC.Rows(0)!tm_codtes))
      Assert.Equal("", CLN__STD.NTSCStr(oCle.dttETC.Rows(0)!xx_codtes))
      Assert.Equal(0D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_scont1))
      Assert.Equal(20D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_valore))
      ' An empty slot has nothing to exclude.
      Assert.False(oCle.CancellaContratto("2"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A picking note (W) without its head extension (testprbc, which is not made for it when missing) opens
  ''' with the contracts' module on, with the warning that the tables are not aligned: no contract to check.
  ''' </summary>
  <Fact>
  Public Sub NotaPrelievoSenzaEstensione_SiApre()
    Prepara()
    Try
      Sql("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_valuta, tm_scorpo) VALUES ('DEMO', 'W', @p0, @p1, 1, @p2, '2026-03-10', 0, 'N')", Anno, Serie, Cliente)
      Sql("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant) VALUES ('DEMO', 'W', @p0, @p1, 1, 1, 'VEB517A', 2)", Anno, Serie)
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "W", Anno, Serie, 1, ds), String.Join(" | ", lstMsg))
      Assert.Contains(lstMsg, Function(m) m.Contains("non è allineata"))
      Assert.Equal(1, oCle.dttEC.Rows.Count)
    Finally
      Sql("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
      Sql("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
      Pulisci()
    End Try
  End Sub
End Class
