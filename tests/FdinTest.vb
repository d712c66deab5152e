Imports Xunit

''' <summary>
''' 512: the deferred invoice entity (CLEVEFDIN on CLDVEFDIN of 128), made and used as the sales
''' documents use it when a delivery note already invoiced changes: the invoice opened with its
''' notes, the note taken off and added again, the invoice saved; then the checks it makes.
''' </summary>
Public Class FdinTest
  Private Const Anno As Integer = 2094
  Private Const Serie As String = "Z"
  Private lstMsg As New List(Of String)

  Private Function Entity(ByVal oApp As CLE__APP) As CLEVEFDIN
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEFDIN", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLEVEFDIN = CType(obj, CLEVEFDIN)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm))
    oCle.bVeboll = True
    Assert.True(oCle.LeggePevePeac())
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
  End Sub

  <Fact>
  Public Sub SalvaDocumento_DDTRiaggiuntoInvariato_FatturaRisalvataEDDTCollegato()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCle As CLEVEFDIN = Entity(oApp)
    Dim oCld As CLD__BASE = oCle.oCldFdin
    Pulisci(oCld)
    Dim strPag As String = ", tm_datapag, tm_abi, tm_cab, tm_banc1, tm_banc2, tm_codbanc, tm_codpaga2, tm_codpaga, tm_tipobf, tm_flspinc"
    Dim strPagVal As String = ", @p0, 0, 0, ' ', ' ', 0, 0, 1, 1, 'N'"
    ' Invoice D 7 of 200 (150 of its note plus 50 of its own), invoicing note B 3 of 150.
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_totdoc" & strPag & ")" &
                 " VALUES ('DEMO', 'D', @p1, @p2, 7, @p3, 0, 200" & strPagVal & ")", CLE__APP.DBTIPO.DBAZI, New Date(Anno, 3, 31), Anno, Serie, New Date(Anno, 3, 31))
    oCld.ExecutePar("INSERT INTO testmagc (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc) VALUES ('DEMO', 'D', @p0, @p1, 7)", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_totdoc, tm_flfatt, tm_tiporkfat, tm_annfat, tm_alffat, tm_numfat" & strPag & ")" &
                 " VALUES ('DEMO', 'B', @p1, @p2, 3, @p3, 0, 150, 'S', 'D', @p4, @p5, 7" & strPagVal & ")", CLE__APP.DBTIPO.DBAZI, New Date(Anno, 3, 31), Anno, Serie, New Date(Anno, 3, 10), Anno, Serie)
    Try
      Dim dsFatt As DataSet = Nothing
      Assert.True(oCle.ApriDoc(Ditta, False, "D", Anno, Serie, 7, dsFatt), String.Join(" | ", lstMsg))
      Assert.Equal(1, dsFatt.Tables("ELENCODDT").Rows.Count)
      ' The note as the sales document hands it back: its header read again, with a new reference.
      Dim dttNota As DataTable = oCld.OpenRecordsetPar("SELECT * FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = 3", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
      dttNota.Rows(0)!tm_riferim = "Rif. 510"
      Assert.True(oCle.DDTScollega(dsFatt.Tables("ELENCODDT").Select("tm_tipork = 'B' AND tm_numdoc = 3")(0), False))
      Assert.True(oCle.DDTAggiungi(dttNota))
      Assert.Equal(200D, CLN__STD.NTSCDec(dsFatt.Tables("TESTMAG").Rows(0)!tm_totdoc))
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_tipork, tm_numfat, tm_flfatt, tm_totdoc FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1 ORDER BY tm_tipork", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal(7, CLN__STD.NTSCInt(dtt.Rows(0)!tm_numfat))
      Assert.Equal("S", dtt.Rows(0)!tm_flfatt.ToString)
      Assert.Equal(200D, CLN__STD.NTSCDec(dtt.Rows(1)!tm_totdoc))
      ' A note of another total changes the invoice's by the difference.
      dttNota.Rows(0)!tm_totdoc = 180
      Assert.True(oCle.DDTAggiungi(dttNota))
      Assert.Equal(230D, CLN__STD.NTSCDec(dsFatt.Tables("TESTMAG").Rows(0)!tm_totdoc))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub ApriDocESalva_FatturaInesistente_Rifiutate()
    Dim oCle As CLEVEFDIN = Entity(NuovaApp())
    Assert.False(oCle.SalvaDocumento("U"))
    Assert.Contains(lstMsg, Function(s) s.Contains("Nessuna fattura differita aperta"))
    Dim ds As DataSet = Nothing
    Assert.False(oCle.ApriDoc(Ditta, False, "D", Anno, Serie, 99999, ds))
    Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
  End Sub
End Class
