Imports Xunit

''' <summary>
''' 515: the posting of a sales document (CLEVEPNFA on CLDVEPNFA of 172), made as the documents
''' program makes it (NTSIstanziaDll of BEVEPNFA, Init with the common entity) and called with
''' ElaboraSingoloDoc after the save: the invoice becomes a balanced journal entry and carries its
''' number; posted again it replaces it; a type without posting causal is refused to the log.
''' </summary>
Public Class PnfaTest
  Private Const Anno As Integer = 2092
  Private Const Serie As String = "P"
  Private lstMsg As New List(Of String)

  Private Function Entity(ByVal oApp As CLE__APP) As CLEVEPNFA
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEPNFA", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLEVEPNFA = CType(obj, CLEVEPNFA)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm))
    oCle.strDittaCorrente = Ditta
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PN' AND tb_numcodl = @p0", CLE__APP.DBTIPO.DBAZI, Anno)
    oCld.Execute("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf IN (9515, 9516)")
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9515")
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9515")
  End Sub

  Private Sub Documento(ByVal oCld As CLD__BASE, ByVal lNumdoc As Integer, ByVal nTipobf As Integer)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_tipobf, tm_controp, tm_imponib_1, tm_imposta_1, tm_totdoc)" &
                 " VALUES ('DEMO', 'A', @p0, @p1, @p2, @p3, 9515001, @p4, 9515, 100, 22, 122)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, lNumdoc, New Date(Anno, 5, 15), nTipobf)
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_Fattura_RegistrazioneQuadrataEDocumentoContabilizzato()
    Dim oCle As CLEVEPNFA = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.oCldPnfa
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_codcauc) VALUES ('DEMO', 9515, 9515)")
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_contiva) VALUES (9515, 'Fattura di prova', 9515003)")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_concove) VALUES ('DEMO', 9515, 9515002)")
    Documento(oCld, 1, 9515)
    Try
      Dim strDatreg As String = New Date(Anno, 5, 15).ToShortDateString
      Assert.True(oCle.ElaboraSingoloDoc("BSVEBOLL", "A", Anno, Serie, 1, strDatreg, Anno, False), String.Join(" | ", lstMsg))
      Assert.False(oCle.LogError)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pn_conto, pn_darave, pn_importo, pn_numreg FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0 ORDER BY pn_riga", CLE__APP.DBTIPO.DBAZI, Anno)
      Assert.Equal(3, dtt.Rows.Count)
      Assert.Equal(9515001, CLN__STD.NTSCInt(dtt.Rows(0)!pn_conto))
      Assert.Equal("D", dtt.Rows(0)!pn_darave.ToString)
      Assert.Equal(122D, CLN__STD.NTSCDec(dtt.Rows(0)!pn_importo))
      Assert.Equal(100D, CLN__STD.NTSCDec(dtt.Rows(1)!pn_importo))
      Assert.Equal(9515003, CLN__STD.NTSCInt(dtt.Rows(2)!pn_conto))
      Dim dttTm As DataTable = oCld.OpenRecordsetPar("SELECT tm_flcont, tm_numregef FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = 1", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
      Assert.Equal("S", dttTm.Rows(0)!tm_flcont.ToString)
      Assert.Equal(CLN__STD.NTSCInt(dtt.Rows(0)!pn_numreg), CLN__STD.NTSCInt(dttTm.Rows(0)!tm_numregef))
      ' Posted again after a change: the old entry goes, the new one takes its place.
      Assert.True(oCle.ElaboraSingoloDoc("BSVEBOLL", "A", Anno, Serie, 1, strDatreg, Anno, True))
      Assert.Equal(3, oCld.OpenRecordsetPar("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub ElaboraSingoloDoc_SenzaCausaleOInesistente_ErroreNelLog()
    Dim oCle As CLEVEPNFA = Entity(NuovaApp())
    Dim oCld As CLD__BASE = oCle.oCldPnfa
    Pulisci(oCld)
    Documento(oCld, 2, 9516)
    Try
      Dim strDatreg As String = New Date(Anno, 5, 15).ToShortDateString
      Assert.False(oCle.ElaboraSingoloDoc("BSVEBOLL", "A", Anno, Serie, 2, strDatreg, Anno, False))
      Assert.True(oCle.LogError)
      Assert.Contains("non ha una causale contabile", IO.File.ReadAllText(oCle.LogFileName))
      Assert.False(oCle.ElaboraSingoloDoc("BSVEBOLL", "A", Anno, Serie, 3, strDatreg, Anno, False))
      Assert.Contains("inesistente", IO.File.ReadAllText(oCle.LogFileName))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = @p0", CLE__APP.DBTIPO.DBAZI, Anno).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' CLDVEPNFA.CancellaRegistrazione of a deferred invoice with accruals: the storno of the accrual of the
  ''' delivery note it invoiced, the registration the note carries (tm_datregin, tm_numrgin), goes too.
  ''' </summary>
  <Fact>
  Public Sub CancellaRegistrazione_FatturaDifferita_CancellaLoStornoDelloStanziamentoDellaBolla()
    Dim oCle As CLEVEPNFA = Entity(NuovaApp())
    Dim oCld As CLDVEPNFA = oCle.oCldPnfa
    Pulisci(oCld)
    Dim dtReg As New Date(Anno, 5, 20)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_tiporkfat, tm_annfat, tm_alffat, tm_numfat, tm_flelvuo, tm_datregin, tm_numrgin)" &
                    " VALUES ('DEMO', 'B', @p0, @p1, 4, 'D', @p0, @p1, 5, 'S', @p2, 917201)", CLE__APP.DBTIPO.DBAZI, Anno, Serie, dtReg)
    oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_integr, pn_tmanno) VALUES ('DEMO', @p0, 917201, 1, 'N', @p1)", CLE__APP.DBTIPO.DBAZI, dtReg, Anno)
    Try
      Assert.True(oCld.CancellaRegistrazione("DEMO", "N", dtReg.ToShortDateString, 917202, "", 0, "", 0, True, "D", Anno, Serie, 5, 0, 0, "", 0, Nothing))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 917201", CLE__APP.DBTIPO.DBAZI).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
