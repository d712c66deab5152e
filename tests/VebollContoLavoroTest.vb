Imports Xunit

''' <summary>
''' 141/500: subcontracting (conto lavoro) of a DDT through CLEVEBOLL on CLEMGDOCU: the balance of a load kept at a
''' subcontractor read by the screen's zoom and weighed by the save's quantity check (ApriSaldiClavEx), and the links
''' of a worked return to the customer's loads (movcla) made again on save when kept by hand (ScriviMovCla); the
''' production loads of active subcontracting in the zoom (ApriSaldiClavProd), the open loads the line's detail FRMVECLAV
''' takes for a material (LeggiCarichi).
''' </summary>
Public Class VebollContoLavoroTest
  Private Const Serie As String = "CL"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000001
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each strTab As String In New String() {"testmag|tm", "movmag|mm", "testmagc|tm", "keymag|km"}
      Dim a() As String = strTab.Split("|"c)
      Sql("DELETE FROM " & a(0) & " WHERE codditt = 'DEMO' AND " & a(1) & "_anno = @p0 AND " & a(1) & "_serie = @p1", Anno, Serie)
    Next
    Sql("DELETE FROM movcla WHERE codditt = 'DEMO' AND (mc_ouserie = @p0 OR mc_inserie = @p0)", Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEB523P', 'VEB523C')")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEB523P', 'VEB523C')")
    Sql("DELETE FROM movdis WHERE codditt = 'DEMO' AND md_coddb = 'VEB523P'")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9523, 9525)")
    Sql("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum IN (9523, 9524, 9526, 9527)")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9523")
    Sql("DELETE FROM tabpepr WHERE codditt = 'DEMO'")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9523")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'")
    bAnaditac = False
  End Sub

  ''' <summary>The company's document settings (anaditac) made by the test, without which the document type's options (LeggiRegistroDoc) are not read.</summary>
  Private bAnaditac As Boolean

  ''' <summary>
  ''' The tables of the company, then the documents entity as the program makes it (it reads the warehouses and
  ''' the subcontracting kept by hand, tabpepr.tb_clavman, on Init): a warehouse of the customer's goods (9523, C)
  ''' and one at a subcontractor (9525, F); causals of a worked return (E), of an unload from the subcontractor (S), of a
  ''' load of the customer's goods (K).
  ''' </summary>
  Private Sub Prepara(ByVal bClavMan As Boolean)
    oCle = Entita()
    Pulisci()
    If Leggi("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      bAnaditac = True
    End If
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9523, 'Pagamento conto lavoro')")
    Sql("INSERT INTO tabpepr (codditt, tb_clavman) VALUES ('DEMO', @p0)", If(bClavMan, "S", "N"))
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES ('DEMO', 9523, 'Merce del cliente', 'C'), ('DEMO', 9525, 'Presso il terzista', 'F')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES " &
        "('DEMO', 9523, 'Reso lavorato', -1, 0, 0, 0, 'N', 'E'), ('DEMO', 9524, 'Reso lavorato bis', -1, 0, 0, 0, 'N', 'E'), ('DEMO', 9526, 'Scarico dal terzista', -1, 0, 0, 0, 'N', 'S'), ('DEMO', 9527, 'Carico merce del cliente', 1, 0, 0, 0, 'N', 'K')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9523, 'DDT conto lavoro', 9523, 9523)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente conto lavoro')", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo, ar_coddb) VALUES ('DEMO', 'VEB523P', 'Lavorato', 'PZ', 'N', 'VEB523P'), ('DEMO', 'VEB523C', 'Materiale del cliente', 'PZ', 'N', ' ')")
    ' The worked article takes 2 of the customer's material each.
    Sql("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant) VALUES ('DEMO', 'VEB523P', 1, 'VEB523C', 2)")
    ' The entity again, now that the company's tables hold them.
    oCle = Entita()
  End Sub

  Private Function Entita() As CLEVEBOLL
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    Dim oEntita As CLEVEBOLL = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oEntita.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                      lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                      If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "YES"
                                    End Sub
    Assert.True(oEntita.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oEntita.strDittaCorrente = oApp.Ditta
    Assert.True(oEntita.InitExt(), String.Join(" | ", lstMsg))
    Return oEntita
  End Function

  ''' <summary>A new DDT in warehouse nMagaz with causal nCausale, one row of strCodart typed and saved.</summary>
  Private Function Nuovo(ByVal nMagaz As Integer, ByVal nCausale As Integer, ByVal strCodart As String, ByVal dQuant As Decimal) As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    With oCle.dttET.Rows(0)
      !et_conto = Cliente
      !et_codpaga = 9523
      !et_datdoc = New Date(Anno, 3, 10)
      !et_tipobf = 9523
      !et_magaz = nMagaz
      !et_causale = nCausale
    End With
    Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    oCle.dttEC.Rows(0)!ec_codart = strCodart
    oCle.dttEC.Rows(0)!ec_quant = dQuant
    Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
    Return lNum
  End Function

  ''' <summary>Saved behind the licence's expiry check (as VebollTest saves) and opened again as the screen does.</summary>
  Private Sub SalvaERiapri(ByVal lNum As Integer, ByVal bClavMan As Boolean)
    Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, If(oCle.bNew, "N", "U"), False, False, False, bClavMan:=bClavMan), String.Join(" | ", lstMsg))
    Dim ds As New DataSet
    Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
    Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
    oCle.bNew = False
  End Sub

  ''' <summary>
  ''' A new DDT returning 3 worked VEB523P (2 of the customer's material each) from the customer's goods warehouse (9523, C),
  ''' subcontracting kept by hand: the row typed takes the warehouse's flag at once (so does a second warehouse, 9525 F), and
  ''' the line's links to the customer's loads, made on the line's detail before any save, take the 6 of material it uses.
  ''' </summary>
  <Fact>
  Public Sub RigaNuovaNelMagazzinoDelCliente()
    Prepara(True)
    Try
      Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_indatdoc, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_carscar, mc_incodart, mc_inquant, mc_incodmaga, mc_flevas) VALUES " &
          "('DEMO', 'M', @p0, @p1, 901, 1, '2026-01-10', 'M', @p0, @p1, 901, 1, 1, 'VEB523C', 10, 9523, 'N')", Anno, Serie)
      Nuovo(9523, 9523, "VEB523P", 3)
      Dim dtrEc As DataRow = oCle.dttEC.Rows(0)
      Assert.Equal("C", CLN__STD.NTSCStr(dtrEc!xxo_flclavo))
      dtrEc!ec_magaz2 = 9525
      Assert.Equal("F", CLN__STD.NTSCStr(dtrEc!xxo_flclavo2))
      dtrEc!ec_magaz2 = 0
      Assert.True(oCle.ScriviMovCla(dtrEc, True), String.Join(" | ", lstMsg))
      Assert.Equal(6D, CLN__STD.NTSCDec(oCle.dttMOVCLA.Compute("SUM(mc_inquant)", "mc_carscar = -1 AND mc_ouriga = 1")))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A load of 10 of the material sent to the subcontractor (warehouse 9525, its own load line) on 5 February: the
  ''' screen's zoom of the loads for a row unloading it shows 10 left; once the row is tied to that load the zoom
  ''' shows what the row leaves (6). Saved and opened again, the row raised to 12 is refused by the save's quantity
  ''' check (ContoLavoroCheckQta 1) with the quantity missing; at 4 it passes.
  ''' </summary>
  <Fact>
  Public Sub SaldoDelCaricoAlTerzista()
    Prepara(False)
    Try
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto) VALUES ('DEMO', 'B', @p0, @p1, 900, '2026-02-05', @p2)", Anno, Serie, Cliente)
      Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant, mm_commeca, mm_lotto, mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga) " &
          "VALUES ('DEMO', 'B', @p0, @p1, 900, 1, 'VEB523C', 0, 9525, 9526, 10, 0, 0, 'B', @p0, @p1, 900, 1)", Anno, Serie)
      Sql("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_magaz, km_fase, km_carscar, km_commeca) " &
          "VALUES ('DEMO', 'B', @p0, @p1, 900, 1, 'VEB523C', 9525, 0, 1, 0)", Anno, Serie)
      Dim lNum As Integer = Nuovo(9525, 9526, "VEB523C", 4)
      Dim dtrEc As DataRow = oCle.dttEC.Rows(0)
      Dim dttSaldi As New DataTable
      Dim nMagaz As Integer = 0
      Assert.True(oCle.CreaSalClPerZoom(dtrEc, dttSaldi, nMagaz), String.Join(" | ", lstMsg))
      Assert.Equal(9525, nMagaz)
      Assert.Equal(1, dttSaldi.Rows.Count)
      Assert.Equal(10D, CLN__STD.NTSCDec(dttSaldi.Rows(0)!xx_saldo))
      Assert.Equal(New Date(Anno, 2, 5), CLN__STD.NTSCDate(dttSaldi.Rows(0)!xx_datdoc))
      ' The load picked in the zoom is written on the row (FRMVEBOLL.tlbBolleCtoLav).
      With dtrEc
        !ec_cltipo = dttSaldi.Rows(0)!mm_cltipo
        !ec_clanno = dttSaldi.Rows(0)!mm_clanno
        !ec_clserie = dttSaldi.Rows(0)!mm_clserie
        !ec_clnum = dttSaldi.Rows(0)!mm_clnum
        !ec_clriga = dttSaldi.Rows(0)!mm_clriga
      End With
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      dttSaldi = New DataTable
      Assert.True(oCle.CreaSalClPerZoom(oCle.dttEC.Rows(0), dttSaldi, nMagaz), String.Join(" | ", lstMsg))
      Assert.Equal(6D, CLN__STD.NTSCDec(dttSaldi.Rows(0)!xx_saldo))

      SalvaERiapri(lNum, False)
      oCle.nContoLavoroCheckQta = 1
      oCle.dttEC.Rows(0)!ec_quant = 12
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.TestPreSalvaTestmag_CheckContoLavoroQta())
      Assert.Contains(lstMsg, Function(m) m.Contains("Il saldo residuo di quella riga di c/to lavoro è inferiore") AndAlso m.Contains("Quantità mancante: 2"))
      oCle.dttEC.Rows(0)!ec_quant = 4
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.TestPreSalvaTestmag_CheckContoLavoroQta(), String.Join(" | ", lstMsg))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Subcontracting kept by hand: the customer's material VEB523C came in two loads (movcla, mc_carscar 1) into
  ''' warehouse 9523: 4 on 10 January, of which another document already used 1, and 10 on 10 February. A DDT returning
  ''' 3 worked VEB523P (2 of material each), saved and opened again, gets another worked-return causal in its head: the
  ''' save asks to recompute the links of every row and the row uses up the 3 left of the first load and 3 of the
  ''' second; saved, movcla holds them. Then 10 worked need 20, more than the 13 left: the links tell the quantity
  ''' missing and the save's check of the links refuses the document, movcla keeps what it had.
  ''' </summary>
  <Fact>
  Public Sub RiferimentiAiCarichiRicalcolati()
    Prepara(True)
    Try
      Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_indatdoc, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_carscar, mc_incodart, mc_inquant, mc_incodmaga, mc_flevas) VALUES " &
          "('DEMO', 'M', @p0, @p1, 901, 1, '2026-01-10', 'M', @p0, @p1, 901, 1, 1, 'VEB523C', 4, 9523, 'N'), " &
          "('DEMO', 'M', @p0, @p1, 902, 1, '2026-02-10', 'M', @p0, @p1, 902, 1, 1, 'VEB523C', 10, 9523, 'N'), " &
          "('DEMO', 'M', @p0, @p1, 901, 1, '2026-01-10', 'B', @p0, @p1, 903, 1, -1, 'VEB523C', 1, 9523, 'N')", Anno, Serie)
      Dim lNum As Integer = Nuovo(9523, 9523, "VEB523P", 3)
      SalvaERiapri(lNum, True)
      lstMsg.Clear()
      oCle.dttET.Rows(0)!et_causale = 9524
      ' An existing document is saved by the entity (the licence's expiry check stops new ones only).
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Assert.Contains(lstMsg, Function(m) m.Contains("ricalcolo dei riferimenti al c/to lavoro"))
      Dim dtt As DataTable = Leggi("SELECT mc_innum, mc_inquant, mc_ouquant, mc_coefcons, mc_oucodart, mc_ouriga FROM movcla WHERE codditt = 'DEMO' AND mc_carscar = -1 AND mc_outipo = 'B' AND mc_ounum = @p0 AND mc_ouserie = @p1 ORDER BY mc_innum", lNum, Serie)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal(901, CLN__STD.NTSCInt(dtt.Rows(0)!mc_innum))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(0)!mc_inquant))
      Assert.Equal(902, CLN__STD.NTSCInt(dtt.Rows(1)!mc_innum))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(1)!mc_inquant))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(1)!mc_coefcons))
      Assert.Equal("VEB523P", CLN__STD.NTSCStr(dtt.Rows(1)!mc_oucodart))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(1)!mc_ouquant))

      ' 10 worked need 20 of material: the loads have 3 + 10 = 13 for this document; the save's check of the links refuses it.
      SalvaERiapri(lNum, True)
      oCle.dttEC.Rows(0)!ec_quant = 10
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      oCle.dttET.Rows(0)!et_causale = 9523
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("non ci sono sufficienti carichi di conto lavorazione") AndAlso m.Contains("VEB523C") AndAlso m.Contains("Quantità mancante 7"))
      Assert.Contains(lstMsg, Function(m) m.Contains("non hanno sufficienti carichi di Conto Lavoro assegnati"))
      Assert.Equal(13D, CLN__STD.NTSCDec(oCle.dttMOVCLA.Compute("SUM(mc_inquant)", "mc_carscar = -1")))
      Assert.Equal(6D, CLN__STD.NTSCDec(Leggi("SELECT SUM(mc_inquant) AS q FROM movcla WHERE codditt = 'DEMO' AND mc_carscar = -1 AND mc_ounum = @p0 AND mc_ouserie = @p1", lNum, Serie).Rows(0)!q))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Active subcontracting: a production load (T 905, 1 February) put 10 worked VEB523P into the customer's goods warehouse
  ''' 9523, an earlier worked return (B 906) took back 3 of it (both tied to the load by mm_cc*). FRMVEBOLL's zoom of the
  ''' production loads for a worked-return row of VEB523P (saved, opened again) shows the load with the 7 left, its date and its line.
  ''' </summary>
  <Fact>
  Public Sub ZoomDeiCarichiDiProduzione()
    Prepara(False)
    Try
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto) VALUES ('DEMO', 'T', @p0, @p1, 905, '2026-02-01', @p2), " &
          "('DEMO', 'B', @p0, @p1, 906, '2026-02-20', @p2)", Anno, Serie, Cliente)
      For Each a As String() In {New String() {"T", "905", "1"}, New String() {"B", "906", "-1"}}
        Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant, mm_commeca, mm_lotto, mm_cctipo, mm_ccanno, mm_ccserie, mm_ccnum, mm_ccriga) " &
            "VALUES ('DEMO', @p0, @p1, @p2, @p3, 1, 'VEB523P', 0, 9523, 9523, @p4, 0, 0, 'T', @p1, @p2, 905, 1)", a(0), Anno, Serie, CInt(a(1)), If(a(2) = "1", 10, 3))
        Sql("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_magaz, km_fase, km_carscar, km_commeca) " &
            "VALUES ('DEMO', @p0, @p1, @p2, @p3, 1, 'VEB523P', 9523, 0, @p4, 0)", a(0), Anno, Serie, CInt(a(1)), CInt(a(2)))
      Next
      SalvaERiapri(Nuovo(9523, 9523, "VEB523P", 2), False)
      Dim dttSaldi As New DataTable
      Dim nMagaz As Integer = 0
      Assert.True(oCle.CreaSalCPPerZoom(oCle.dttEC.Rows(0), dttSaldi, nMagaz), String.Join(" | ", lstMsg))
      Assert.Equal(9523, nMagaz)
      Assert.Equal(1, dttSaldi.Rows.Count)
      Assert.Equal(7D, CLN__STD.NTSCDec(dttSaldi.Rows(0)!xx_saldo))
      Assert.Equal(New Date(Anno, 2, 1), CLN__STD.NTSCDate(dttSaldi.Rows(0)!xx_datdoc))
      Assert.Equal("T", CLN__STD.NTSCStr(dttSaldi.Rows(0)!mm_cltipo))
      Assert.Equal(905, CLN__STD.NTSCInt(dttSaldi.Rows(0)!mm_clnum))
      Assert.Equal(1, CLN__STD.NTSCInt(dttSaldi.Rows(0)!mm_clriga))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Subcontracting kept by hand, the line's detail (FRMVECLAV): the customer's material VEB523C came in three loads into
  ''' 9523: 4 (1 already used by another document), 10, and 5 closed (mc_flevas S). The material picked for the worked
  ''' return's row (FRMVECLAZ's articles, InserisciMovclaArti) takes each open load with what is left of it: 3 and 10;
  ''' the closed one is not offered. The detail's articles grid shows the material with 13.
  ''' </summary>
  <Fact>
  Public Sub DettaglioRigaCarichiDelMateriale()
    Prepara(True)
    Try
      Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_indatdoc, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_carscar, mc_incodart, mc_inquant, mc_incodmaga, mc_flevas, mc_coefcons) VALUES " &
          "('DEMO', 'M', @p0, @p1, 901, 1, '2026-01-10', 'M', @p0, @p1, 901, 1, 1, 'VEB523C', 4, 9523, 'N', 1), " &
          "('DEMO', 'M', @p0, @p1, 902, 1, '2026-02-10', 'M', @p0, @p1, 902, 1, 1, 'VEB523C', 10, 9523, 'N', 1), " &
          "('DEMO', 'M', @p0, @p1, 904, 1, '2026-02-15', 'M', @p0, @p1, 904, 1, 1, 'VEB523C', 5, 9523, 'S', 1), " &
          "('DEMO', 'M', @p0, @p1, 901, 1, '2026-01-10', 'B', @p0, @p1, 903, 1, -1, 'VEB523C', 1, 9523, 'N', 2)", Anno, Serie)
      Dim lNum As Integer = Nuovo(9523, 9523, "VEB523P", 3)
      SalvaERiapri(lNum, True)
      Dim frm As New FRMVECLAV
      Dim oMenu As New CLE__MENU
      oMenu.Init(NuovaApp())
      Assert.True(frm.Init(oMenu, Nothing, "DEMO"))
      frm.InitEntity(oCle, Nothing)
      frm.dsBoll = oCle.dsShared
      frm.dtrEc = oCle.dttEC.Rows(0)
      Dim dttClaz As New DataTable
      dttClaz.Columns.Add("xx_sel", GetType(String))
      dttClaz.Columns.Add("mc_incodart", GetType(String))
      dttClaz.Rows.Add("S", "VEB523C")
      frm.InserisciMovclaArti(dttClaz)
      Dim dtr() As DataRow = oCle.dttMOVCLA.Select("mc_carscar = -1", "mc_innum")
      Assert.Equal(2, dtr.Length)
      Assert.Equal(901, CLN__STD.NTSCInt(dtr(0)!mc_innum))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtr(0)!mc_inquant))
      Assert.Equal(New Date(Anno, 1, 10), CLN__STD.NTSCDate(dtr(0)!mc_indatdoc))
      Assert.Equal(902, CLN__STD.NTSCInt(dtr(1)!mc_innum))
      Assert.Equal(10D, CLN__STD.NTSCDec(dtr(1)!mc_inquant))
      Assert.Equal(1D, CLN__STD.NTSCDec(dtr(1)!mc_coefcons))
      Assert.Equal(lNum, CLN__STD.NTSCInt(dtr(1)!mc_ounum))
      Assert.Equal("VEB523P", CLN__STD.NTSCStr(dtr(1)!mc_oucodart))
      Assert.Equal("VEB523C", CLN__STD.NTSCStr(frm.dttArti.Rows(0)!xx_codart))
      Assert.Equal(13D, CLN__STD.NTSCDec(frm.dttArti.Rows(0)!xx_quant))
      frm.Dispose()
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Subcontracting kept by hand: a DDT loading 10 of the customer's material VEB523C into 9523 (causal K), saved by the
  ''' entity, writes its load link (movcla, mc_carscar 1) open (mc_flevas N); the loads' zoom of the line's detail
  ''' (FRMVECLAZ, ZoomClavDocu) for a worked return of the same customer lists it with its 10.
  ''' </summary>
  <Fact>
  Public Sub CaricoSalvatoNelloZoomDeiCarichi()
    Prepara(True)
    Try
      Dim lCarico As Integer = Nuovo(9523, 9527, "VEB523C", 10)
      SalvaERiapri(lCarico, True)
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Leggi("SELECT mc_flevas, mc_inquant FROM movcla WHERE codditt = 'DEMO' AND mc_carscar = 1 AND mc_innum = @p0 AND mc_inserie = @p1", lCarico, Serie)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("N", CLN__STD.NTSCStr(dtt.Rows(0)!mc_flevas))
      Nuovo(9523, 9523, "VEB523P", 1)
      Dim dtrM As DataRow = oCle.dttMOVCLA.NewRow
      dtrM!mc_incodart = "VEB523C"
      Dim dttZoom As DataTable = oCle.ZoomClavDocu(oCle.dttEC.Rows(0), dtrM, "", "", "", 0, "", 0)
      Assert.Equal(1, dttZoom.Rows.Count)
      Assert.Equal(lCarico, CLN__STD.NTSCInt(dttZoom.Rows(0)!mc_innum))
      Assert.Equal(10D, CLN__STD.NTSCDec(dttZoom.Rows(0)!mc_inquant))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A load of 10 of the material at the subcontractor (DDT 900) of which another DDT (901) already unloaded 4: with the
  ''' option RendiBloccantiAlertCLavoro the load's deletion is refused (CheckCancelDocRiga), with the message that says so.
  ''' </summary>
  <Fact>
  Public Sub CaricoGiaScaricato_CancellazioneBloccata()
    Prepara(False)
    Try
      Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant, mm_commeca, mm_lotto, mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga) " &
          "VALUES ('DEMO', 'B', @p0, @p1, 900, 1, 'VEB523C', 0, 9525, 9526, 10, 0, 0, 'B', @p0, @p1, 900, 1), ('DEMO', 'B', @p0, @p1, 901, 1, 'VEB523C', 0, 9525, 9526, 4, 0, 0, 'B', @p0, @p1, 900, 1)", Anno, Serie)
      oCle.bRendiBloccantiAlertCLavoro = True
      lstMsg.Clear()
      Assert.False(oCle.CheckCancelDocRiga("B", Anno, Serie, 900))
      Assert.Contains(lstMsg, Function(m) m.Contains("numero 901") AndAlso m.Contains("Impossibile procedere alla cancellazione."))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
