Imports Xunit

''' <summary>
''' 510: the shop-floor exchange entity (CLESBDOCU on CLDSBDOCU of 511), made as the sales documents
''' make it (NTSIstanziaDll of BESBDOCU, Init with the common entity): a picking note read by
''' CLDVEBOLL.GetNoteDiPrelievoDaDocumento is sent with "DE" and lands in the outbound queue (the
''' note and its line of an article the shop floor manages); then the checks SendOutBound makes.
''' </summary>
Public Class SbdocuTest
  Private Const Anno As Integer = 2095
  Private Const Numdoc As Integer = 95101
  Private lstMsg As New List(Of String)

  Private Function Entity(ByVal oApp As CLE__APP) As CLESBDOCU
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BESBDOCU", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLESBDOCU = DirectCast(obj, CLESBDOCU)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM mesoutb WHERE codditt = 'DEMO' AND mob_numdoc = @p0", CLE__APP.DBTIPO.DBAZI, Numdoc)
    oCld.ExecutePar("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = @p0 AND mm_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Numdoc)
    oCld.ExecutePar("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = @p0 AND tm_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Numdoc)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZ510MES', 'ZZ510NOMES')")
  End Sub

  <Fact>
  Public Sub SendOutBound_NotaDiPrelievo_InCodaPerIlMes()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCle As CLESBDOCU = Entity(oApp)
    Dim oCld As CLD__BASE = oCle.oCldSbDocu
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_gesmes, ar_consmes) VALUES ('DEMO', 'ZZ510MES', 'S', 'S'), ('DEMO', 'ZZ510NOMES', 'N', 'S')")
    oCld.ExecutePar("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc) VALUES ('DEMO', 'W', @p0, 'A', @p1)", CLE__APP.DBTIPO.DBAZI, Anno, Numdoc)
    oCld.ExecutePar("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_lotto) VALUES " &
                 "('DEMO', 'W', @p0, 'A', @p1, 1, 'ZZ510MES', 4, 0), ('DEMO', 'W', @p2, 'A', @p3, 2, 'ZZ510NOMES', 3, 0)", CLE__APP.DBTIPO.DBAZI, Anno, Numdoc, Anno, Numdoc)
    Try
      ' The sales document reads the note as CLEVEBOLL does before it hands it on.
      Dim oCldBoll As New CLDVEBOLL
      oCldBoll.Init(oApp)
      Dim dto As New DTOMGDOCU_Documento With {.strTipork = "W", .nAnno = Anno, .strSerie = "A", .nNum = Numdoc}
      Dim dttEc As New DataTable, dttEt As New DataTable
      oCldBoll.GetNoteDiPrelievoDaDocumento(Ditta, dto, dttEc, dttEt)
      Assert.True(oCle.SendOutBound(dttEt, dttEc, False, "DE"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mob_operaz, mob_riga, mob_codart, mob_quant FROM mesoutb WHERE codditt = 'DEMO' AND mob_numdoc = @p0 ORDER BY mob_riga", CLE__APP.DBTIPO.DBAZI, Numdoc)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal("DE", dtt.Rows(0)!mob_operaz.ToString)
      Assert.Equal(0, CLN__STD.NTSCInt(dtt.Rows(0)!mob_riga))
      Assert.Equal("ZZ510MES", dtt.Rows(1)!mob_codart.ToString)
      Assert.Equal(4D, CLN__STD.NTSCDec(dtt.Rows(1)!mob_quant))
      Assert.True(oCle.IsArtGesMes(Ditta, "ZZ510MES", Nothing))
      Assert.False(oCle.IsArtGesMes(Ditta, "ZZ510NOMES", Nothing))
      ' As the sales documents ask it through CLESBLINK: only an article the shop floor manages has its consumption posted there.
      Assert.True(CType(oCle, CLESBLINK).IsArtConsumedMes(Ditta, "ZZ510MES", Nothing))
      Assert.False(CType(oCle, CLESBLINK).IsArtConsumedMes(Ditta, "ZZ510NOMES", Nothing))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub SendOutBound_OperazioneOEstremiMancanti_NonInvia()
    Dim oCle As CLESBDOCU = Entity(NuovaApp())
    Dim dtt As New DataTable
    For Each strCol As String In New String() {"codditt", "tm_tipork", "tm_serie"}
      dtt.Columns.Add(strCol)
    Next
    dtt.Columns.Add("tm_anno", GetType(Integer))
    dtt.Columns.Add("tm_numdoc", GetType(Integer))
    dtt.Rows.Add("DEMO", "W", "A", Anno, 0)
    ' An operation the shop floor doesn't know, and a note without its number, are refused.
    Assert.False(oCle.SendOutBound(dtt, Nothing, False, "XX"))
    Assert.Contains(lstMsg, Function(s) s.Contains("XX"))
    Assert.False(oCle.SendOutBound(dtt, Nothing, False, "DE"))
    Assert.Contains(lstMsg, Function(s) s.Contains("senza estremi"))
    Assert.Equal(0, oCle.oCldSbDocu.OpenRecordsetPar("SELECT mob_id FROM mesoutb WHERE codditt = 'DEMO' AND mob_anno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
  End Sub
End Class
