Imports Xunit

''' <summary>
''' 141/500: a DDT that takes rows of a saved customer order (its rows' ec_ortipo .. ec_orriga): on
''' save the order rows show what was taken (mo_quaeva, mo_coleva, mo_flevas) and the committed
''' quantity of the article (artpro.ap_impeg) drops; deleting the DDT gives the rows back. The
''' DDT is written by the data class as the entity hands it over (the entity's save stands behind
''' the licence's expiry check).
''' </summary>
Public Class VebollEvasioneTest
  Private Const Serie As String = "E"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000011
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
      Sql("DELETE FROM " & strTab & " WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Next
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBEVA1', 'VEBEVA2')")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEBEVA1', 'VEBEVA2')")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9511")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9511")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9511")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9511")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9512")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'")
    bAnaditac = False
  End Sub

  Private bAnaditac As Boolean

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
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    ' The company's document settings (anaditac), when it has none.
    If Leggi("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9512, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente evasione')", Cliente)
    For Each strArt As String In New String() {"VEBEVA1", "VEBEVA2"}
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', @p0, 'Articolo evasione', 'PZ', 9512, 'N')", strArt)
    Next
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9511, 'Magazzino evasione')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9511, 'Vendita evasione', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9511, 'DDT evasione', 9511, 9511)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9511, 'Pagamento evasione')")
    ' The saved customer order: 10 of VEBEVA1 and 4 of VEBEVA2 (2 packages), both open; VEBEVA1 committed 10.
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas) VALUES ('DEMO', 'R', @p0, @p1, 1, @p2, '2026-03-01', 'C')", Anno, Serie, Cliente)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_magaz, mo_quant, mo_colli, mo_valore, mo_quaeva, mo_coleva, mo_flevas) VALUES " &
        "('DEMO', 'R', @p0, @p1, 1, 1, 'VEBEVA1', 0, 9511, 10, 0, 50, 0, 0, 'C'), " &
        "('DEMO', 'R', @p0, @p1, 1, 2, 'VEBEVA2', 0, 9511, 4, 2, 20, 0, 0, 'C')", Anno, Serie)
    Sql("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, ap_impeg, ap_vimpeg) VALUES ('DEMO', 'VEBEVA1', 9511, 0, 10, 50)")
  End Sub

  ''' <summary>A row that takes the order row nRiga: article, quantity, packages, closing it or not.</summary>
  Private Sub RigaDaOrdine(ByVal strCodart As String, ByVal dQuant As Decimal, ByVal dColli As Decimal, ByVal nRiga As Integer, ByVal strSalcon As String)
    Assert.True(oCle.AggiungiRigaCorpo(False, strCodart, 0, 0, 0, 0), String.Join(" | ", lstMsg))
    Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
    dtr!ec_quant = dQuant
    dtr!ec_colli = dColli
    dtr!ec_prezzo = 5D
    dtr!ec_codiva = 9512
    dtr!ec_ortipo = "R"
    dtr!ec_oranno = Anno
    dtr!ec_orserie = Serie
    dtr!ec_ornum = 1
    dtr!ec_orriga = nRiga
    dtr!ec_salcon = strSalcon
    Assert.True(oCle.RecordSalva(oCle.dttEC.Rows.Count - 1, False, Nothing), String.Join(" | ", lstMsg))
  End Sub

  Private Function RigaOrdine(ByVal nRiga As Integer) As DataRow
    Return Leggi("SELECT mo_quaeva, mo_coleva, mo_flevas FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'R' AND mo_anno = @p0" &
                 " AND mo_serie = @p1 AND mo_numord = 1 AND mo_riga = @p2", Anno, Serie, nRiga).Rows(0)
  End Function

  ''' <summary>
  ''' A DDT takes 6 of the 10 of the first order row (partly, left open) and 4 of the second with
  ''' its 2 packages (closing it): the order rows show them, the article's commitment drops to the
  ''' 4 left; the DDT deleted, both rows are open again with nothing taken and 10 committed.
  ''' </summary>
  <Fact>
  Public Sub DdtEvadeRigheOrdine()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      With oCle.dttET.Rows(0)
        !et_conto = Cliente
        !et_magaz = 9511
        !et_causale = 9511
        !et_tipobf = 9511
        !et_codpaga = 9511
      End With
      RigaDaOrdine("VEBEVA1", 6, 0, 1, "C")
      RigaDaOrdine("VEBEVA2", 4, 2, 2, "S")
      Dim dtInizEser As Date = New Date(Anno, 1, 1)
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False, False, dtInizEser), String.Join(" | ", lstMsg))
      Assert.Equal(6D, CLN__STD.NTSCDec(RigaOrdine(1)!mo_quaeva))
      Assert.Equal("C", CLN__STD.NTSCStr(RigaOrdine(1)!mo_flevas))
      Assert.Equal(4D, CLN__STD.NTSCDec(RigaOrdine(2)!mo_quaeva))
      Assert.Equal(2D, CLN__STD.NTSCDec(RigaOrdine(2)!mo_coleva))
      Assert.Equal("S", CLN__STD.NTSCStr(RigaOrdine(2)!mo_flevas))
      Dim strArtpro As String = "SELECT ap_impeg, ap_vimpeg FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEBEVA1' AND ap_magaz = 9511 AND ap_fase = 0"
      Assert.Equal(4D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_impeg))
      Assert.Equal(20D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_vimpeg))

      ' Opened again and deleted: the order rows are given back.
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttEC.Rows(0)!ec_ornum))
      Assert.True(oCle.SalvaDocumento("D"), String.Join(" | ", lstMsg))
      Assert.Equal(0, Leggi("SELECT mm_riga FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie).Rows.Count)
      For nRiga As Integer = 1 To 2
        Assert.Equal(0D, CLN__STD.NTSCDec(RigaOrdine(nRiga)!mo_quaeva))
        Assert.Equal(0D, CLN__STD.NTSCDec(RigaOrdine(nRiga)!mo_coleva))
        Assert.Equal("C", CLN__STD.NTSCStr(RigaOrdine(nRiga)!mo_flevas))
      Next
      Assert.Equal(10D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_impeg))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' An order row without an article is refused by the import of the order rows (ScriviRigaOrd_InsertInto
  ''' gives False, its row dropped); a row taken afterwards still gets its article's description.
  ''' </summary>
  <Fact>
  Public Sub RigaOrdineSenzaArticolo_RifiutataPoiRigaNormale()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      With oCle.dttET.Rows(0)
        !et_conto = Cliente
        !et_magaz = 9511
        !et_causale = 9511
        !et_tipobf = 9511
      End With
      Dim dtrMovord As DataRow = Leggi("SELECT * FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'R' AND mo_anno = @p0 AND mo_serie = @p1 AND mo_riga = 1", Anno, Serie).Rows(0)
      dtrMovord!mo_codart = " "
      oCle.dttEC.Rows.Add(oCle.dttEC.NewRow)
      Assert.False(oCle.ScriviRigaOrd_InsertInto(oCle.dttEC, dtrMovord, False, 0, "C", 9511, 0, 9511, 0, 9512, 0, 6, 5, 0))
      Assert.Equal(0, oCle.dttEC.Rows.Count)
      RigaDaOrdine("VEBEVA1", 6, 0, 1, "C")
      Assert.Equal("Articolo evasione", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_descr))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
