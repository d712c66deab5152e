Imports Xunit

''' <summary>
''' 517: the sending to the automated warehouse (CLEMDSEND on CLDMDSEND of 518), made as the sales
''' documents make it (NTSIstanziaDll of BEMDSEND, Init) and called by name as InviaAMga does: a
''' saved delivery note goes to the queue with its line of an article the warehouse handles and is
''' marked sent; deleted, it is cancelled; one whose transfer is complete can't be cancelled.
''' </summary>
Public Class MdsendTest
  Private Const Anno As Integer = 2090
  Private Const Serie As String = "M"
  Private lstMsg As New List(Of String)

  Private Function Entity(ByVal oApp As CLE__APP) As CLE__BASE
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEMDSEND", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLE__BASE = CType(obj, CLE__BASE)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(CType(oCle, CLEMDSEND).Init(oApp, Nothing, oComm))
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM mgaexp WHERE codditt = 'DEMO' AND mx_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZ517MGA', 'ZZ517NO')")
  End Sub

  Private Function Chiama(ByVal oCle As CLE__BASE, ByVal strMetodo As String, ByVal args As Object()) As Boolean
    Return CBool(oCle.GetType().GetMethod(strMetodo).Invoke(oCle, args))
  End Function

  <Fact>
  Public Sub InviaDocumenti_BollaSalvata_InCodaEInviata_PoiCancellata()
    Dim oCle As CLE__BASE = Entity(NuovaApp())
    Dim oCld As CLD__BASE = CType(oCle, CLEMDSEND).oCldMdSend
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_mgainvia) VALUES ('DEMO', 'ZZ517MGA', 'S'), ('DEMO', 'ZZ517NO', 'N')")
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc) VALUES ('DEMO', 'B', @p0, @p1, 5, 9517001, @p2)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, New Date(Anno, 2, 1))
    oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant) VALUES " &
                 "('DEMO', 'B', @p0, @p1, 5, 1, 'ZZ517MGA', 6), ('DEMO', 'B', @p2, @p3, 5, 2, 'ZZ517NO', 1)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, Anno, Serie)
    Try
      Dim dt As Date = New Date(Anno, 2, 1)
      Assert.True(Chiama(oCle, "InviaDocumenti", New Object() {"B", Anno, 9517001, 9517001, dt, dt, Serie, 5, 5, False, Nothing}), String.Join(" | ", lstMsg))
      Assert.Contains(lstMsg, Function(s) s.Contains("Documenti inviati al magazzino automatico: 1"))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mx_operaz, mx_riga, mx_codart, mx_quant FROM mgaexp WHERE codditt = 'DEMO' AND mx_anno = @p0 ORDER BY mx_id", CLE__APP.DBTIPO.DBAZI, Anno)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal("ZZ517MGA", dtt.Rows(1)!mx_codart.ToString)
      Assert.Equal(6D, CLN__STD.NTSCDec(dtt.Rows(1)!mx_quant))
      Dim strStato As String = "SELECT tm_mgastato FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = 5"
      Assert.Equal("T", oCld.OpenRecordsetPar(strStato, CLE__APP.DBTIPO.DBAZI, Anno, Serie).Rows(0)(0).ToString)
      ' Deleted by the sales documents: the warehouse is told, the state cleared.
      Assert.True(Chiama(oCle, "Cancella", New Object() {New NTSDoc(Ditta, "B", Anno, Serie, 5)}))
      Assert.Equal("", oCld.OpenRecordsetPar(strStato, CLE__APP.DBTIPO.DBAZI, Anno, Serie).Rows(0)(0).ToString.Trim)
      Assert.Equal("DE", oCld.OpenRecordsetPar("SELECT mx_operaz FROM mgaexp WHERE codditt = 'DEMO' AND mx_anno = @p0 ORDER BY mx_id DESC", CLE__APP.DBTIPO.DBAZI, Anno).Rows(0)(0).ToString)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Cancella_TrasferimentoCompletato_Rifiutata()
    Dim oCle As CLE__BASE = Entity(NuovaApp())
    Dim oCld As CLD__BASE = CType(oCle, CLEMDSEND).oCldMdSend
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_mgastato) VALUES ('DEMO', 'B', @p0, @p1, 6, 'C')", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    Try
      Assert.False(Chiama(oCle, "Cancella", New Object() {New NTSDoc(Ditta, "B", Anno, Serie, 6)}))
      Assert.Contains(lstMsg, Function(s) s.Contains("non è possibile annullarlo"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT mx_id FROM mgaexp WHERE codditt = 'DEMO' AND mx_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
