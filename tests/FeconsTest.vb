Imports Xunit

''' <summary>
''' 519: the electronic invoice (CLEFECONS), made as the sales documents make it (NTSIstanziaDll of
''' BEFECONS, held as CLE__BASN, Init) and called by name after the save, as they do: the invoice's
''' XML is written and recorded; then a customer without VAT number or tax code, and an invoice
''' already sent, are refused to the log.
''' </summary>
Public Class FeconsTest
  Private Const Anno As Integer = 2089
  Private Const Serie As String = "E"
  Private Const Conto As Integer = 9519001

  Private Function Entity(ByVal oApp As CLE__APP) As CLE__BASN
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEFECONS", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLE__BASN = CType(obj, CLE__BASN)
    Assert.True(CType(oCle, CLEFECONS).Init(oApp, Nothing, oComm))
    Return oCle
  End Function

  Private Function Chiama(ByVal oCle As CLE__BASN, ByVal strMetodo As String, ByVal lNumdoc As Integer) As Boolean
    Return CBool(oCle.GetType.GetMethod(strMetodo).Invoke(oCle, New Object() {Ditta, "A", Anno, Serie, lNumdoc}))
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Conto + 1)
  End Sub

  Private Sub Fattura(ByVal oCld As CLD__BASE, ByVal lNumdoc As Integer, ByVal lConto As Integer)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_imponib_1, tm_imposta_1, tm_codiva_1)" &
                 " VALUES ('DEMO', 'A', @p0, @p1, @p2, @p3, @p4, 61, 50, 11, 22)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, lNumdoc, lConto, New Date(Anno, 4, 20))
    oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva)" &
                 " VALUES ('DEMO', 'A', @p0, @p1, @p2, 1, 'Articolo di prova', 2, 25, 50, 22)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, lNumdoc)
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_Fattura_XmlScrittoERegistrato()
    Dim oCle As CLE__BASN = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.ocldBase
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_pariva, an_indir, an_cap, an_citta, an_prov) VALUES ('DEMO', @p0, 'Cliente di prova', '09876543210', 'Via Roma 1', '10100', 'Torino', 'TO')", CLE__APP.DBTIPO.DBAZI, Conto)
    Fattura(oCld, 1, Conto)
    Try
      Assert.True(Chiama(oCle, "ElaboraSingoloDoc", 1))
      Assert.False(oCle.LogError)
      Dim strFile As String = IO.Path.Combine(CType(oCle, CLEFECONS).CartellaFatture(), "IT01234567897_A" & Anno & Serie & "1.xml")
      Assert.True(IO.File.Exists(strFile))
      Dim strXml As String = IO.File.ReadAllText(strFile)
      Assert.Contains("<IdCodice>09876543210</IdCodice>", strXml)
      Assert.Contains("<ImportoTotaleDocumento>61.00</ImportoTotaleDocumento>", strXml)
      Assert.Contains("<PrezzoTotale>50.00</PrezzoTotale>", strXml)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_statusinvio, tm_tipodoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_numdoc = 1", CLE__APP.DBTIPO.DBAZI, Anno)
      Assert.Equal("N", dtt.Rows(0)!tm_statusinvio.ToString)
      Assert.Equal("TD01", dtt.Rows(0)!tm_tipodoc.ToString)
      ' The document deleted: its electronic invoice goes too.
      Assert.True(Chiama(oCle, "DeleteSingoloDoc", 1))
      Assert.False(IO.File.Exists(strFile))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub ElaboraEDelete_ClienteSenzaPartitaIvaOFatturaInviata_ErroreNelLog()
    Dim oCle As CLE__BASN = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.ocldBase
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES ('DEMO', @p0, 'Senza dati fiscali')", CLE__APP.DBTIPO.DBAZI, Conto + 1)
    Fattura(oCld, 2, Conto + 1)
    oCld.ExecutePar("INSERT INTO fetestmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_statusinvio) VALUES ('DEMO', 'A', @p0, @p1, 3, 'I')", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    Try
      Assert.False(Chiama(oCle, "ElaboraSingoloDoc", 2))
      Assert.True(oCle.LogError)
      Assert.Contains("non ha partita IVA", IO.File.ReadAllText(oCle.LogFileName))
      Assert.False(Chiama(oCle, "DeleteSingoloDoc", 3))
      Assert.Contains("già stata inviata", IO.File.ReadAllText(oCle.LogFileName))
      Assert.Equal(1, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
