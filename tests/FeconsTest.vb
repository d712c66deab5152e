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
    oCld.Execute("DELETE FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno)
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = " & Anno & " AND mm_serie = '" & Serie & "'")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno & " AND tm_serie = '" & Serie & "'")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (" & Conto & ", " & (Conto + 1) & ")")
  End Sub

  Private Sub Fattura(ByVal oCld As CLD__BASE, ByVal lNumdoc As Integer, ByVal lConto As Integer)
    oCld.Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_imponib_1, tm_imposta_1, tm_codiva_1)" &
                 " VALUES ('DEMO', 'A', " & Anno & ", '" & Serie & "', " & lNumdoc & ", " & lConto & ", '" & Anno & "-04-20', 61, 50, 11, 22)")
    oCld.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva)" &
                 " VALUES ('DEMO', 'A', " & Anno & ", '" & Serie & "', " & lNumdoc & ", 1, 'Articolo di prova', 2, 25, 50, 22)")
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_Fattura_XmlScrittoERegistrato()
    Dim oCle As CLE__BASN = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.ocldBase
    Pulisci(oCld)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_pariva, an_indir, an_cap, an_citta, an_prov) VALUES ('DEMO', " & Conto & ", 'Cliente di prova', '09876543210', 'Via Roma 1', '10100', 'Torino', 'TO')")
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
      Dim dtt As DataTable = oCld.OpenRecordset("SELECT tm_statusinvio, tm_tipodoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno & " AND tm_numdoc = 1")
      Assert.Equal("N", dtt.Rows(0)!tm_statusinvio.ToString)
      Assert.Equal("TD01", dtt.Rows(0)!tm_tipodoc.ToString)
      ' The document deleted: its electronic invoice goes too.
      Assert.True(Chiama(oCle, "DeleteSingoloDoc", 1))
      Assert.False(IO.File.Exists(strFile))
      Assert.Equal(0, oCld.OpenRecordset("SELECT tm_numdoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub ElaboraEDelete_ClienteSenzaPartitaIvaOFatturaInviata_ErroreNelLog()
    Dim oCle As CLE__BASN = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.ocldBase
    Pulisci(oCld)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES ('DEMO', " & (Conto + 1) & ", 'Senza dati fiscali')")
    Fattura(oCld, 2, Conto + 1)
    oCld.Execute("INSERT INTO fetestmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_statusinvio) VALUES ('DEMO', 'A', " & Anno & ", '" & Serie & "', 3, 'I')")
    Try
      Assert.False(Chiama(oCle, "ElaboraSingoloDoc", 2))
      Assert.True(oCle.LogError)
      Assert.Contains("non ha partita IVA", IO.File.ReadAllText(oCle.LogFileName))
      Assert.False(Chiama(oCle, "DeleteSingoloDoc", 3))
      Assert.Contains("già stata inviata", IO.File.ReadAllText(oCle.LogFileName))
      Assert.Equal(1, oCld.OpenRecordset("SELECT tm_numdoc FROM fetestmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
