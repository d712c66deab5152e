Imports Xunit

''' <summary>
''' 051: the customer commitments made from CRM quotations (CLECRGNIC on 253 CLDCRGNIC), made and
''' initialised as its program does (NTSIstanziaDll of BECRGNIC, Init, InitExt, which creates the
''' orders entity CLEORGSOR of 585): a quotation with a row becomes a commitment (testord/movord);
''' then a quotation with only abandoned rows is refused, and the orders entity's own head checks.
''' </summary>
Public Class CrgnicTest
  Private Const Anno As Integer = 2095
  Private Const Serie As String = "G"
  Private Const Codart As String = "ZZ051ART"
  Private Const Conto As Integer = 90510051
  Private Const Lead As Integer = 90510
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECRGNIC
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCRGNIC", "BECRGNIC", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLECRGNIC = CType(obj, CLECRGNIC)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    ' The commitments go to the test's year and series, dated as the program's fields give them.
    oCle.nNewAnno = Anno
    oCle.nNewSerie = Serie
    oCle.strNewDatord = New Date(Anno, 4, 1).ToString
    oCle.nNewMagazzino = 1
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM movoff WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testoff WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numserie = @p0 AND tb_numcodl = @p1", CLE__APP.DBTIPO.DBAZI, Serie, Anno)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM keyord WHERE codditt = 'DEMO' AND ko_anno = @p0 AND ko_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 1 AND tb_desmaga = 'Magazzino 051'")
  End Sub

  ''' <summary>A customer, an article, warehouse 1 and quotation 1 (version 1) of the test's year with one row (abandoned or not).</summary>
  Private Function Offerta(ByVal oCld As CLD__BASE, ByVal strAbband As String) As DataRow
    ' The warehouse of the commitments (nNewMagazzino), a code the orders entity takes only when it is a row.
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) SELECT 'DEMO', 1, 'Magazzino 051' WHERE NOT EXISTS (SELECT 1 FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 1)")
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES ('DEMO', @p0, 'C', 'Cliente impegni 051', 1)", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_controp, ar_codtagl, ar_gescomm) VALUES ('DEMO', @p0, 'Articolo impegni 051', 'PZ', 0, 1, 0, 0, 'N')", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("INSERT INTO testoff (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers, td_datord, td_codlead, td_valuta, td_scorpo, td_tipobf, td_codpaga) VALUES" &
                 " ('DEMO', '!', @p0, @p1, 1, 1, @p2, @p3, 0, 'N', 0, 0)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, New Date(Anno, 3, 1), Lead)
    oCld.ExecutePar("INSERT INTO movoff (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga, mo_codart, mo_descr, mo_unmis, mo_quant, mo_prezzo, mo_perqta, mo_codiva," &
                 " mo_abband, mo_flkit, mo_ktriga, mo_consggconf) VALUES ('DEMO', '!', @p0, @p1, 1, 1, 1, @p2, 'Articolo impegni 051', 'PZ', 2, 10, 1, 0, @p3, ' ', 0, 0)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, Codart, strAbband)
    Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM testoff WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    Return dtt.Rows(0)
  End Function

  <Fact>
  Public Sub GeneraDoc_OffertaConRiga_ImpegnoClienteSalvato()
    Dim oCle As CLECRGNIC = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnic
    Pulisci(oCld)
    Try
      Dim dtrOf As DataRow = Offerta(oCld, "N")
      Dim strLog As String = "", nOrdine As Integer = 0
      ' The commitment is a new order: without an activation key the orders entity's save refuses
      ' it (the licence's expiry check); behind that check its data class writes it as GeneraDoc made it.
      Assert.False(oCle.GeneraDoc(strLog, Conto, dtrOf, nOrdine))
      Dim oGsor As CLEORGSOR = oCle.oCleGsor
      Dim strErr As String = ""
      Assert.True(oGsor.oCldGsor.SalvaOrdine(oGsor.dsShared, "N", strErr), strErr)
      nOrdine = NTSCInt(oGsor.dttET.Rows(0)!et_numdoc)
      Assert.NotEqual(0, nOrdine)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_conto, td_datord, td_totmerce, mo_codart, mo_quant, mo_valore, mo_oqtipo, mo_oqnum, mo_oqriga, mo_magaz FROM testord" &
                                                " INNER JOIN movord ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                " WHERE testord.codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = @p0 AND td_serie = @p1 AND td_numord = @p2", CLE__APP.DBTIPO.DBAZI, Anno, Serie, nOrdine)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(Conto, CInt(dtt.Rows(0)!td_conto))
      Assert.Equal(New Date(Anno, 4, 1), CDate(dtt.Rows(0)!td_datord))
      Assert.Equal(Codart, dtt.Rows(0)!mo_codart.ToString)
      Assert.Equal(2D, CDec(dtt.Rows(0)!mo_quant))
      Assert.Equal(20D, CDec(dtt.Rows(0)!mo_valore))
      Assert.Equal(20D, CDec(dtt.Rows(0)!td_totmerce))
      Assert.Equal(1, CInt(dtt.Rows(0)!mo_oqnum))
      Assert.Equal(1, CInt(dtt.Rows(0)!mo_oqriga))
      Assert.Equal(1, CInt(dtt.Rows(0)!mo_magaz))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub GeneraDoc_OffertaSoloRigheAbbandonate_Rifiutata()
    Dim oCle As CLECRGNIC = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnic
    Pulisci(oCld)
    Try
      Dim dtrOf As DataRow = Offerta(oCld, "S")
      Dim strLog As String = "", nOrdine As Integer = 0
      Assert.False(oCle.GeneraDoc(strLog, Conto, dtrOf, nOrdine))
      Assert.Contains(lstMsg, Function(m) m.Contains("L'Offerta è stata scartata"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub OrdineEntity_TestataSenzaContoONumeroInUso_Rifiutata()
    Dim oCle As CLECRGNIC = Entity()
    Dim oGsor As CLEORGSOR = oCle.oCleGsor
    ' The program logs the orders entity's messages; the test reads them as they are raised.
    AddHandler oGsor.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                    If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                  End Sub
    Dim oCld As CLD__BASE = oCle.oCldGnic
    Pulisci(oCld)
    Try
      Offerta(oCld, "N")
      ' A head without an account is refused.
      Dim ds As DataSet = Nothing
      Assert.True(oGsor.ApriOrdine(Ditta, True, "R", Anno, Serie, 7, ds))
      oGsor.bNew = True
      oGsor.dttET.Rows.Add(oGsor.dttET.NewRow)
      Dim dtrT As DataRow = oGsor.dttET.Rows(0)
      dtrT!codditt = Ditta : dtrT!et_tipork = "R" : dtrT!et_anno = Anno : dtrT!et_serie = Serie : dtrT!et_numdoc = 7
      dtrT!et_datdoc = New Date(Anno, 4, 2)
      Assert.False(oGsor.OkTestata())
      Assert.Contains(lstMsg, Function(m) m.Contains("Indicare il codice del cliente/fornitore"))
      ' With the account it passes the head's checks; the entity's save of a new order stands
      ' behind the licence's expiry check (no key: refused), so its data class writes it. A second
      ' new order on the same number is refused.
      dtrT!et_conto = Conto
      Assert.True(oGsor.OkTestata(), String.Join(" | ", lstMsg))
      Assert.False(oGsor.SalvaOrdine("N"))
      Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
      Dim strErr As String = ""
      Assert.True(oGsor.oCldGsor.SalvaOrdine(oGsor.dsShared, "N", strErr), strErr)
      Assert.True(oGsor.ApriOrdine(Ditta, True, "R", Anno, Serie, 7, ds))
      Assert.Equal(1, oGsor.dttET.Rows.Count)
      Assert.Equal(Conto, NTSCInt(oGsor.dttET.Rows(0)!et_conto))
      oGsor.bNew = True
      Assert.False(oGsor.OkTestata())
      Assert.Contains(lstMsg, Function(m) m.Contains("esiste già"))
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
