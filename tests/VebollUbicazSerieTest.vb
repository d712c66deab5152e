Imports Xunit

''' <summary>
''' 141/500: a sales document (a DDT "B", CLEVEBOLL on CLEMGDOCU) on its save and its copy: the location proposed for the
''' second warehouse of a row (PropostaUbicazione), the document type a copy takes from its series (CoerenzaSerieTipobf).
''' </summary>
Public Class VebollUbicazSerieTest
  Private Const Serie As String = "Y"
  Private Const SerieCopia As String = "T"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000071
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private lstPulizia As New List(Of String)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each strSQL As String In lstPulizia
      Sql(strSQL)
    Next
    lstPulizia.Clear()
    For Each strSerie As String In {Serie, SerieCopia}
      Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, strSerie)
      Sql("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, strSerie)
      Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", Anno, strSerie)
      Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", strSerie, Anno)
    Next
    Sql("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 AND rp_liv2 = @p2 AND rp_liv3 = @p3 AND rp_nomprop = @p4", " ", "BSVEBOLL", "OPZIONI", ".", "CoerenzaSerieTipobf")
    Sql("DELETE FROM trktpbf WHERE codditt = 'DEMO' AND tkt_tipobf IN (9571, 9572)")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEY7A'")
    Sql("DELETE FROM artmaga WHERE codditt = 'DEMO' AND am_codart = 'VEY7A'")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEY7A'")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9571")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9571, 9572, 9573)")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9571")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf IN (9571, 9572)")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9571")
  End Sub

  ''' <summary>The entity as the document screen makes it, a customer, an article kept by locations, three warehouses, a causal, two document types, a payment.</summary>
  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    AddHandler oComm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.TipoEvento & ":" & e.Message)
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
    Pulisci()
    If Leggi("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      lstPulizia.Add("DELETE FROM anaditac WHERE codditt = 'DEMO'")
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva) VALUES (9571, 'Ordinaria 22', 22, 1)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente ubicazioni')", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp, ar_gesubic, ar_ubicaz) VALUES ('DEMO', 'VEY7A', 'Articolo ubicazioni', 'PZ', 9571, 'N', 95000002, 'S', 'GEN01')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9571, 'Magazzino vendite'), ('DEMO', 9572, 'Magazzino deposito'), ('DEMO', 9573, 'Magazzino transito')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9571, 'Vendita ubicazioni', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9571, 'DDT ubicazioni', 9571, 9571), ('DEMO', 9572, 'DDT deposito', 9571, 9571)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9571, 'Pagamento ubicazioni')")
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>A new DDT with its head set as a user sets it.</summary>
  Private Function Nuovo() As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    With oCle.dttET.Rows(0)
      !et_conto = Cliente
      !et_magaz = 9571
      !et_causale = 9571
      !et_tipobf = 9571
      !et_codpaga = 9571
      !et_datdoc = New Date(Anno, 3, 10)
    End With
    Return lNum
  End Function

  ''' <summary>A row of the article from location A1, to second warehouse nMagaz2 (0: none), saved as the grid saves it.</summary>
  Private Sub Riga(ByVal nMagaz2 As Integer)
    Assert.True(oCle.AggiungiRigaCorpo(False, "VEY7A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    Dim n As Integer = oCle.dttEC.Rows.Count - 1
    With oCle.dttEC.Rows(n)
      !ec_quant = 2
      !ec_prezzo = 10D
      !ec_codiva = 9571
      !ec_controp = 95000002
      !xxo_gesubic = "S"
      !ec_ubicaz = "A1"
      !ec_magaz2 = nMagaz2
      !ec_ubicaz2 = " "
    End With
    Assert.True(oCle.RecordSalva(n, False, Nothing), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>
  ''' A row moved to a second warehouse with no location given gets on save the article's location in that warehouse
  ''' (artmaga), else the article's own (ar_ubicaz); the DDT written keeps them.
  ''' </summary>
  <Fact>
  Public Sub Ubicazione2_PropostaDaArticoloEMagazzino()
    Prepara()
    Try
      Sql("INSERT INTO artmaga (codditt, am_codart, am_codmaga, am_fase, am_ubicaz) VALUES ('DEMO', 'VEY7A', 9572, 0, 'B2'), ('DEMO', 'VEY7A', 9571, 0, 'C3')")
      Nuovo()
      Riga(9572)
      Riga(9573)
      Assert.True(oCle.TestPreSalvaTestmag_CheckUbicaz(), String.Join(" | ", lstMsg))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Dim dtt As DataTable = Leggi("SELECT mm_magaz2, mm_ubicaz2 FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1 ORDER BY mm_riga", Anno, Serie)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal("B2", CLN__STD.NTSCStr(dtt.Rows(0)!mm_ubicaz2).Trim)
      Assert.Equal("GEN01", CLN__STD.NTSCStr(dtt.Rows(1)!mm_ubicaz2).Trim)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' With option CoerenzaSerieTipobf, a DDT copied into a series linked to another document type (trktpbf) takes that
  ''' type and is written with it.
  ''' </summary>
  <Fact>
  Public Sub Duplica_TipoBFDallaSerie()
    Prepara()
    Try
      Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", " ", "BSVEBOLL", "OPZIONI", ".", " ", "CoerenzaSerieTipobf", "-1")
      Sql("INSERT INTO trktpbf (codditt, tkt_tipork, tkt_serie, tkt_conto, tkt_tipobf) VALUES ('DEMO', 'B', @p0, 0, 9572)", SerieCopia)
      Dim lNum As Integer = Nuovo()
      Riga(0)
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      oCle.bNew = False
      Dim lCopia As Integer = oCle.LegNuma("B", SerieCopia, Anno)
      Assert.True(oCle.DuplicaDoc("B", Anno, SerieCopia, lCopia, 0, 0), String.Join(" | ", lstMsg))
      Assert.Equal(9572, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_tipobf))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Dim dtt As DataTable = Leggi("SELECT tm_tipobf FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = @p2", Anno, SerieCopia, lCopia)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(9572, CLN__STD.NTSCInt(dtt.Rows(0)!tm_tipobf))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
