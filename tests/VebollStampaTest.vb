Imports Xunit

''' <summary>
''' 141/500: what a sales document (CLEVEBOLL on CLEMGDOCU) does around its print and its copy: the queries the company
''' configured for the print (QueryStampa1..), the document type the copy dialog (FRMVESEBO) proposes for the account
''' typed, and the plant check of a production load's rows on save.
''' </summary>
Public Class VebollStampaTest
  Private Const Serie As String = "ST"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95030001
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    Sql("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 AND rp_nomprop LIKE @p2", " ", "BSVEBOLL", "QueryStampa%")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM trktpbf WHERE codditt = 'DEMO' AND tkt_serie = @p0", Serie)
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf IN (9303, 9304, 9305)")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9303, 9304)")
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'T' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
  End Sub

  ''' <summary>The entity as the document screen makes it; a customer whose own document type is 9303; two warehouses of plants 1 and 2.</summary>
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
    Pulisci()
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_descr2, an_codtpbf) VALUES ('DEMO', @p0, 'C', 'Cliente stampa', ' ', 9303)", Cliente)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf) VALUES ('DEMO', 9303, 'Tipo del cliente'), ('DEMO', 9304, 'Tipo del cliente in serie'), ('DEMO', 9305, 'Tipo della serie')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_codstab) VALUES ('DEMO', 9303, 'Magazzino stabilimento 1', 1), ('DEMO', 9304, 'Magazzino stabilimento 2', 2)")
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>
  ''' Before the print the company's queries run in their order: one that fails is passed over, the next one still runs
  ''' (here it marks the customer), as FRMVEBOLL's print calls it.
  ''' </summary>
  <Fact>
  Public Sub QueryPrimaDellaStampa_EseguiteInOrdine()
    Prepara()
    Try
      Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES " &
          "(@p0, @p1, @p2, @p3, @p4, @p5, @p6), (@p0, @p1, @p2, @p3, @p4, @p7, @p8)", " ", "BSVEBOLL", "Opzioni", ".", " ", "QueryStampa1", "UPDATE tabellainesistente SET x = 1",
          "QueryStampa2", "UPDATE anagra SET an_descr2 = 'Stampato' WHERE codditt = 'DEMO' AND an_conto = " & Cliente)
      Assert.True(oCle.RunQueryBeforePrint("BSVEBOLL"), String.Join(" | ", lstMsg))
      Assert.Equal("Stampato", CLN__STD.NTSCStr(Leggi("SELECT an_descr2 FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente).Rows(0)(0)))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The copy's document type for the account typed: the one set for kind, account and series; without it the account's
  ''' own; an account without one takes the series' one; with no account the type typed stays.
  ''' </summary>
  <Fact>
  Public Sub Duplica_TipoBFDaContoESerie()
    Prepara()
    Try
      Sql("INSERT INTO trktpbf (codditt, tkt_tipork, tkt_conto, tkt_serie, tkt_tipobf) VALUES ('DEMO', 'B', @p0, @p1, 9304), ('DEMO', 'B', 0, @p1, 9305)", Cliente, Serie)
      Dim strTipobf As String = "1", strSerie As String = Serie
      Assert.True(oCle.Duplica_CalcolaTipoBF(Cliente, "DEMO", "B", strTipobf, strSerie))
      Assert.Equal("9304", strTipobf)
      Sql("DELETE FROM trktpbf WHERE codditt = 'DEMO' AND tkt_conto <> 0 AND tkt_serie = @p0", Serie)
      Assert.True(oCle.Duplica_CalcolaTipoBF(Cliente, "DEMO", "B", strTipobf, strSerie))
      Assert.Equal("9303", strTipobf)
      Sql("UPDATE anagra SET an_codtpbf = 0 WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
      Assert.True(oCle.Duplica_CalcolaTipoBF(Cliente, "DEMO", "B", strTipobf, strSerie))
      Assert.Equal("9305", strTipobf)
      strTipobf = "1"
      Assert.True(oCle.Duplica_CalcolaTipoBF(0, "DEMO", "B", strTipobf, strSerie))
      Assert.Equal("1", strTipobf)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Stock kept by plant: a production load with a row on a warehouse of plant 2, made by an operator of plant 1, is
  ''' refused on save with the row named; the row on plant 1's warehouse goes on.
  ''' </summary>
  <Fact>
  Public Sub CaricoProduzione_RigaSuMagazzinoDiAltroStabilimentoRifiutata()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      oCle.dttET.Rows(0)!et_magaz = 9303
      Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      oCle.dttEC.Rows(0)!ec_magaz = 9304
      oCle.dtoGestStab.bGestStab = True
      oCle.dtoGestStab.nCodStab = 1
      lstMsg.Clear()
      Assert.False(oCle.TestPreSalvaTestmag_CheckMultiStab())
      Assert.Contains(lstMsg, Function(m) m.Contains("riga 1") AndAlso m.Contains("magazzino 9304") AndAlso m.Contains("stabilimento 2"))
      oCle.dttEC.Rows(0)!ec_magaz = 9303
      lstMsg.Clear()
      Assert.True(oCle.TestPreSalvaTestmag_CheckMultiStab(), String.Join(" | ", lstMsg))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
