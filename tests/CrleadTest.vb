Imports Xunit

''' <summary>
''' 083: the CRM leads entity (CLECRLEAD on CLDCRLEAD of 308), as its form drives it, with the common
''' entity (CLELBMENU) as oCleComm. One collection with CrcracTest: both draw activity numbers (C7).
''' </summary>
<Collection("Attivita CRM")>
Public Class CrleadTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef dsLead As DataSet) As CLECRLEAD
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oCle As New CLECRLEAD
    Assert.True(oCle.Init(oApp, Nothing, oComm, "LEADS", False, "", ""))
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim dsOrga As DataSet = Nothing, dsAnaext As DataSet = Nothing
    Assert.True(oCle.ApriTutto(True, 0, dsLead, dsOrga, dsAnaext))
    Return oCle
  End Function

  <Fact>
  Public Sub SalvaLead_NuovoLead_ConAccessoEAttivitaDelloStatus()
    Dim dsLead As DataSet = Nothing
    Dim oCle As CLECRLEAD = Entity(dsLead)
    Dim oCld As CLDCRLEAD = oCle.oCldLead
    oCld.Execute("DELETE FROM tabstco WHERE codditt = 'DEMO' AND tb_codstco = 7801")
    oCld.Execute("INSERT INTO tabstco (codditt, tb_codstco, tb_desstco, tb_usatoper, tb_codtaco) VALUES ('DEMO', 7801, 'Interessato', 'L', 7801)")
    Dim lCodlead As Integer = oCle.lCodlead
    Assert.NotEqual(0, lCodlead)
    Dim dtr As DataRow = dsLead.Tables("LEADS").Rows(0)
    Assert.Equal(lCodlead, CInt(dtr!le_codlead))
    dtr!le_descr1 = "Lead di prova 083"
    dtr!le_privacy = "S"
    dtr!le_codstco = 7801
    Assert.Equal("Interessato", dtr!xx_codstco.ToString)
    Try
      Assert.True(oCle.SalvaLead(False, Operatore, Nothing))
      Assert.False(oCle.RecordIsChanged)
      Assert.Equal("Lead di prova 083", oCld.OpenRecordsetPar("SELECT le_descr1 FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead).Rows(0)!le_descr1.ToString)
      ' The operator who made it may see and change it; entering the status made its activity.
      Assert.True(oCld.AccleadGiaEsistente(Ditta, Operatore, lCodlead))
      Dim dttAtt As DataTable = oCld.OpenRecordsetPar("SELECT ca_codtaco, ca_status FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      Assert.Equal(1, dttAtt.Rows.Count)
      Assert.Equal(7801, CInt(dttAtt.Rows(0)!ca_codtaco))
      ' The next new lead takes the next number.
      Dim dsLead2 As DataSet = Nothing
      Assert.Equal(lCodlead + 1, Entity(dsLead2).lCodlead)
    Finally
      oCld.ExecutePar("DELETE FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      oCld.ExecutePar("DELETE FROM acclead WHERE codditt = 'DEMO' AND opcr_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      oCld.ExecutePar("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      oCld.Execute("DELETE FROM tabstco WHERE codditt = 'DEMO' AND tb_codstco = 7801")
    End Try
  End Sub

  ''' <summary>A lead saved with its extended data, then deleted: the lead, its operator's row and its extended data go; its contacts pass to the placeholder lead -1.</summary>
  <Fact>
  Public Sub CancellaLead_ConDatiEstesiEContatti()
    Dim dsLead As DataSet = Nothing
    Dim oCle As CLECRLEAD = Entity(dsLead)
    Dim oCld As CLDCRLEAD = oCle.oCldLead
    Dim lCodlead As Integer = oCle.lCodlead
    dsLead.Tables("LEADS").Rows(0)!le_descr1 = "Lead da cancellare 083"
    Dim dttExt As DataTable = oCle.dsSharedAnaext.Tables("ANAEXT")
    Dim dtrExt As DataRow = dttExt.NewRow
    dtrExt!ax_codlead = lCodlead
    dtrExt!ax_descr1 = "Esteso 083"
    dttExt.Rows.Add(dtrExt)
    Try
      Assert.True(oCle.SalvaLead(False, Operatore, oCle.dsSharedAnaext), String.Join(" | ", lstMsg))
      Assert.Equal("Esteso 083", oCld.OpenRecordsetPar("SELECT ax_descr1 FROM anaext WHERE codditt = @p0 AND ax_tipork = 'L' AND ax_codlead = @p1",
                                                       CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead).Rows(0)!ax_descr1.ToString)
      oCld.ExecutePar("INSERT INTO organig (codditt, og_progr, og_codlead, og_tipork) VALUES (@p0, 908301, @p1, 'L')", CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead)
      Assert.True(oCle.CancellaLead(lCodlead))
      For Each strSQL As String In New String() {"SELECT le_codlead FROM leads WHERE codditt = @p0 AND le_codlead = @p1",
                                                 "SELECT opcr_codlead FROM acclead WHERE codditt = @p0 AND opcr_codlead = @p1",
                                                 "SELECT ax_codlead FROM anaext WHERE codditt = @p0 AND ax_codlead = @p1"}
        Assert.Equal(0, oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead).Rows.Count)
      Next
      Assert.Equal(-1, CInt(oCld.OpenRecordsetPar("SELECT og_codlead FROM organig WHERE codditt = @p0 AND og_progr = 908301", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!og_codlead))
    Finally
      oCld.ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_progr = 908301", CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("DELETE FROM anaext WHERE codditt = @p0 AND ax_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead)
      oCld.ExecutePar("DELETE FROM cract WHERE codditt = @p0 AND ca_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead)
      oCld.ExecutePar("DELETE FROM acclead WHERE codditt = @p0 AND opcr_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead)
      oCld.ExecutePar("DELETE FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lCodlead)
    End Try
  End Sub

  <Fact>
  Public Sub SalvaLead_RifiutaSenzaOperatoreORagioneSociale()
    Dim dsLead As DataSet = Nothing
    Dim oCle As CLECRLEAD = Entity(dsLead)
    Assert.False(oCle.SalvaLead(False, " ", Nothing))
    Assert.Contains(lstMsg, Function(s) s.Contains("Indicare un nome operatore associato valido."))
    Assert.False(oCle.SalvaLead(False, "ZZ083NESSUNO", Nothing))
    Assert.False(oCle.SalvaLead(False, Operatore, Nothing))
    Assert.Contains(lstMsg, Function(s) s.Contains("'Ragione sociale (1a parte)' è obbligatorio"))
    Assert.Equal(0, oCle.oCldLead.OpenRecordsetPar("SELECT le_codlead FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, oCle.lCodlead).Rows.Count)
  End Sub

  ''' <summary>The lead's only operator row deleted and saved: refused, and the row stays in acclead.</summary>
  <Fact>
  Public Sub SalvaAcclead_UnicoOperatoreTolto_RifiutaENonCancella()
    Dim dsLead As DataSet = Nothing
    Dim oCle As CLECRLEAD = Entity(dsLead)
    Dim oCld As CLDCRLEAD = oCle.oCldLead
    Dim lCodlead As Integer = oCle.lCodlead
    dsLead.Tables("LEADS").Rows(0)!le_descr1 = "Lead con operatore 083"
    Try
      Assert.True(oCle.SalvaLead(False, Operatore, Nothing), String.Join(" | ", lstMsg))
      Dim dsAccl As DataSet = Nothing
      Assert.True(oCle.ApriAcclead(lCodlead, dsAccl))
      Assert.Equal(1, dsAccl.Tables("ACCLEAD").Rows.Count)
      dsAccl.Tables("ACCLEAD").Rows(0).Delete()
      Assert.False(oCle.SalvaAcclead(True))
      Assert.Contains(lstMsg, Function(s) s.Contains("Indicare almeno un operatore"))
      Assert.True(oCld.AccleadGiaEsistente(Ditta, Operatore, lCodlead))
    Finally
      oCld.ExecutePar("DELETE FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      oCld.ExecutePar("DELETE FROM acclead WHERE codditt = 'DEMO' AND opcr_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
      oCld.ExecutePar("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, lCodlead)
    End Try
  End Sub
End Class
