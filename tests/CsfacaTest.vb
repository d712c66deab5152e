Imports Xunit

''' <summary>
''' 215: the invoicing of service contracts (CLECSFACA on 018 CLDCSFACA), run as its window runs it:
''' Init and InitExt (which creates the documents' entity CLEVEBOLL), the renewals to bill read with
''' ApriRecordsetRinnovi, each one's lines, GetVariabiliElab and CreaDocumento; the invoice, the
''' lines billed and the renewal read back. Then the checks: a company without the sales settings,
''' a renewal with nothing left to bill.
''' </summary>
Public Class CsfacaTest
  Private Const Anno As Integer = 2091
  Private Const Serie As String = "K"
  Private Const Contratto As Integer = 9215001
  Private Const Cliente As Integer = 95215001
  Private lstMsg As New List(Of String)
  Private oCle As CLECSFACA

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldFaca.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldFaca.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Function Entity() As CLECSFACA
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSFACA", "BECSFACA", obj, strErr, False, "", ""), strErr)
    Dim o As CLECSFACA = CType(obj, CLECSFACA)
    AddHandler o.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                              End Sub
    Assert.True(o.Init(oApp, Nothing, oComm, "", False, "", ""))
    o.strDittaCorrente = oApp.Ditta
    Return o
  End Function

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'A' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'A' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'A' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM gefadi WHERE codditt = 'DEMO' AND instid = 9215")
    Sql("DELETE FROM nnmovctra WHERE codditt = 'DEMO' AND nnr_numcontr = @p0", Contratto)
    Sql("DELETE FROM nnrinnovi WHERE codditt = 'DEMO' AND nnr_numcontr = @p0", Contratto)
    Sql("DELETE FROM nncontras WHERE codditt = 'DEMO' AND nnc_numcontr = @p0", Contratto)
    Sql("DELETE FROM tabnntc WHERE codditt = 'DEMO' AND tb_codnntc = 9215")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9215")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9215")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9215")
    Sql("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9215")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9215")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9215")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'CSFACA1'")
  End Sub

  ''' <summary>A contract of the customer, yearly, billed by quarter line by line ("A"): two lines of 800 and 400 a year.</summary>
  Private Sub NuovoContratto(ByVal strPeriodfc As String, ByVal dCanonefatRinn As Decimal, ByVal dCanonefat1 As Decimal, ByVal dCanonefat2 As Decimal)
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq, tb_tipiva) VALUES (9215, 22, 1)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_scopaga, tb_speinca) VALUES (9215, 'Rimessa', 0, 0)")
    Sql("INSERT INTO tabcove (codditt, tb_codcove, tb_concove, tb_concova) VALUES ('DEMO', 9215, 9215001, 9215002)")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9215, 'Magazzino canoni')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9215, 'Canoni', 0, 0, 0, 0, 0, ' ', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tscorpo, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9215, 'Fattura canoni', 'N', 9215, 9215)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_spinc) VALUES ('DEMO', @p0, 'C', 'Cliente contratti', 9215, 'N')", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gesfasi, ar_gestmatr) VALUES ('DEMO', 'CSFACA1', 'Canone assistenza', 'NR', 9215, 'N', 'N', 'N')")
    Sql("INSERT INTO tabnntc (codditt, tb_codnntc, tb_desnntc, tb_gescontat) VALUES ('DEMO', 9215, 'Assistenza', 'N')")
    Sql("INSERT INTO nncontras (codditt, nnc_numcontr, nnc_conto, nnc_clifor, nnc_status, nnc_codnntc, nnc_durata, nnc_fatratei, nnc_cartcanas, nnc_codiva, nnc_datadec1, nnc_datascan, nnc_vprovv, nnc_vprovv2, nnc_contocontr, nnc_controp, nnc_commeca, nnc_codcena, nnc_coddest) " &
        "VALUES ('DEMO', @p0, @p1, 'C', 'C', 9215, 'A', 'N', 'CSFACA1', 9215, @p2, @p3, 0, 0, 0, 9215, 0, 0, 0)", Contratto, Cliente, New Date(Anno, 1, 1), New Date(Anno, 12, 31))
    Sql("INSERT INTO nnrinnovi (codditt, nnr_numcontr, nnr_rinnid, nnr_tpdetcan, nnr_periodfc, nnr_datadec, nnr_datascad, nnr_canoneac, nnr_canonean, nnr_canonefat, nnr_codpaga, nnr_statusp, nnr_fatturato, nnr_dtfcultf) " &
        "VALUES ('DEMO', @p0, 1, 'A', @p1, @p2, @p3, 1200, 1200, @p4, 9215, 'C', 'N', @p5)", Contratto, strPeriodfc, New Date(Anno, 1, 1), New Date(Anno, 12, 31), dCanonefatRinn, New Date(Anno - 1, 12, 31))
    Sql("INSERT INTO nnmovctra (codditt, nnr_numcontr, nnr_rinnid, nnr_riga, nnr_codart, nnr_cartcanas, nnr_canone, nnr_canonean, nnr_canonefat, nnr_codiva, nnr_quant, nnr_matric, nnr_contocontr, nnr_controp) " &
        "VALUES ('DEMO', @p0, 1, 1, 'CSFACA1', 'CSFACA1', 800, 800, @p1, 9215, 1, ' ', 0, 9215)", Contratto, dCanonefat1)
    Sql("INSERT INTO nnmovctra (codditt, nnr_numcontr, nnr_rinnid, nnr_riga, nnr_codart, nnr_cartcanas, nnr_canone, nnr_canonean, nnr_canonefat, nnr_codiva, nnr_quant, nnr_matric, nnr_contocontr, nnr_controp) " &
        "VALUES ('DEMO', @p0, 1, 2, 'CSFACA1', 'CSFACA1', 400, 400, @p1, 9215, 1, ' ', 0, 9215)", Contratto, dCanonefat2)
  End Sub

  ''' <summary>The window's choices: invoices "A" of the series, the quarter to 31/03, definitive (print type 1).</summary>
  Private Sub Finestra()
    oCle.strDatiTipork = "A"
    oCle.nDatiAnno = Anno
    oCle.strDatiSerie = Serie
    oCle.strDatiDatdoc = New Date(Anno, 3, 31).ToShortDateString
    oCle.nDatiTipobf = 9215
    oCle.nDatiMagaz = 9215
    oCle.nDatiCausale = 9215
    oCle.strDatiCodart = "CSFACA1"
    oCle.nDatiCodnntc = 9215
    oCle.lDatiContoini = Cliente
    oCle.lDatiContofin = Cliente
    oCle.strDatiDatadecini = New Date(Anno, 1, 1).ToShortDateString
    oCle.strDatiDatadecfin = New Date(Anno, 3, 31).ToShortDateString
    oCle.lDatiNumcontrini = Contratto
    oCle.lDatiNumcontrfin = Contratto
    oCle.bDatiPeriodfcT = True
    oCle.bDatiPeriodfcA = True
    oCle.nDatiTipoStampa = 1
    oCle.lIIGefadi = 9215
    oCle.strDatiNote = ""
  End Sub

  ''' <summary>The window's run: each renewal to bill with its lines, one invoice each (whether CreaDocumento made it, in lstCreati).</summary>
  Private Function Elabora(ByVal lstCreati As List(Of Boolean)) As Integer
    Dim ds As DataSet = Nothing
    oCle.LogStart("BSCSFACA", "Fatturazione contratti")
    Assert.True(oCle.ApriRecordsetRinnovi(ds), String.Join(" | ", lstMsg))
    oCle.lNumFat = oCle.LegNuma(oCle.strDatiTipork, oCle.strDatiSerie, oCle.nDatiAnno) + 1
    For Each dtr As DataRow In ds.Tables("NNCONTRAS").Rows
      Dim dsRighe As DataSet = Nothing
      Assert.True(oCle.GeneraDocGetNnmovctra(dtr!nnr_numcontr.ToString, dtr!nnr_rinnid.ToString, dsRighe))
      Assert.True(oCle.GetVariabiliElab(dtr))
      lstCreati.Add(oCle.CreaDocumento(dtr, dsRighe.Tables("NNMOVCTRA")))
    Next
    Return ds.Tables("NNCONTRAS").Rows.Count
  End Function

  ''' <summary>
  ''' The invoice of a renewal billed line by line, built in the documents' entity by the steps of
  ''' CreaDocumento up to its save (the documents' save is still being brought in): the head from the
  ''' renewal, the first line, each contract line priced at its share of the quarter, the totals.
  ''' </summary>
  <Fact>
  Public Sub ScriviRigaCreaDocumento_RinnovoAnalitico_RigheDelTrimestre()
    oCle = Entity()
    Pulisci()
    Try
      NuovoContratto("T", 0, 0, 0)
      Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
      Assert.True(oCle.oCleBoll.LeggePevePeac())
      Finestra()
      oCle.LogStart("BSCSFACA", "Fatturazione contratti")
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriRecordsetRinnovi(ds))
      Assert.Equal(1, ds.Tables("NNCONTRAS").Rows.Count)
      Dim dtr As DataRow = ds.Tables("NNCONTRAS").Rows(0)
      Dim dsRighe As DataSet = Nothing
      Assert.True(oCle.GeneraDocGetNnmovctra(dtr!nnr_numcontr.ToString, dtr!nnr_rinnid.ToString, dsRighe))
      Assert.True(oCle.GetVariabiliElab(dtr))
      oCle.lNumFat = oCle.LegNuma("A", Serie, Anno) + 1
      Assert.True(oCle.oCleBoll.NuovoDocumento(Ditta, "A", Anno, Serie, oCle.lNumFat))
      Assert.True(oCle.LeggiNumeroProgressivo())
      Assert.True(oCle.SettaTestata(dtr), String.Join(" | ", lstMsg))
      Dim nRiga As Integer = 0
      Assert.True(oCle.ScriviRigaCreaDocumento(0, nRiga, Nothing, dtr), String.Join(" | ", lstMsg))
      For i As Integer = 0 To dsRighe.Tables("NNMOVCTRA").Rows.Count - 1
        Assert.True(oCle.ScriviRigaCreaDocumento(i + 1, nRiga, dsRighe.Tables("NNMOVCTRA").Rows(i), dtr), String.Join(" | ", lstMsg))
      Next
      Assert.True(oCle.SettaPiede(dtr))
      ' The first line carries the period, the lines a quarter of their yearly fees (800, 400), VAT 22%.
      Dim dttEC As DataTable = oCle.oCleBoll.dttEC
      Assert.Equal(3, dttEC.Rows.Count)
      Assert.Equal(0D, CLN__STD.NTSCDec(dttEC.Rows(0)!ec_prezzo))
      Assert.Equal(200D, CLN__STD.NTSCDec(dttEC.Rows(1)!ec_prezzo))
      Assert.Equal(100D, CLN__STD.NTSCDec(dttEC.Rows(2)!ec_prezzo))
      Assert.Equal(New Date(Anno, 3, 31), CLN__STD.NTSCDate(dttEC.Rows(1)!ec_datfin))
      Assert.Equal(Cliente, CLN__STD.NTSCInt(oCle.oCleBoll.dttET.Rows(0)!et_conto))
      Assert.Equal(366D, CLN__STD.NTSCDec(oCle.oCleBoll.dttET.Rows(0)!et_totdoc))
      ' What UpdateNnmovctra will add to each line once the invoice is saved.
      Assert.Equal(100D, oCle.dPrezzoM)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A renewal already billed to its end: the invoice would be zero, so none is saved, CreaDocumento says so and the contract stays.</summary>
  <Fact>
  Public Sub CreaDocumento_NienteDaFatturare_NessunaFattura()
    oCle = Entity()
    Pulisci()
    Try
      ' Billed by year: what is left of the lines' fees is nothing.
      NuovoContratto("A", 1199, 800, 400)
      Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
      ' The documents' settings, as the documents' screen reads them (CLEMGDOCU.InitExt doesn't yet).
      Assert.True(oCle.oCleBoll.LeggePevePeac())
      Finestra()
      Dim lstCreati As New List(Of Boolean)
      Assert.Equal(1, Elabora(lstCreati))
      Assert.Equal({False}, lstCreati)
      Assert.Equal(0, oCle.lGiaFat)
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'A' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie).Rows.Count)
      Assert.Equal(1199D, CLN__STD.NTSCDec(Leggi("SELECT nnr_canonefat FROM nnrinnovi WHERE codditt = 'DEMO' AND nnr_numcontr = @p0", Contratto).Rows(0)!nnr_canonefat))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A company without the sales settings: InitExt stops and says so, no documents' entity is made.</summary>
  <Fact>
  Public Sub InitExt_SenzaPersonalizzazioneVendite_Rifiutato()
    oCle = Entity()
    oCle.strDittaCorrente = "NOCSFACA"
    Assert.False(oCle.InitExt())
    Assert.Contains(lstMsg, Function(m) m.Contains("Personalizzazione Vendite"))
    Assert.Null(oCle.oCleBoll)
  End Sub
End Class
