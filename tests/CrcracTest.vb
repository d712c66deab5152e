Imports Xunit

''' <summary>086: the CRM activity entity (CLECRCRAC on CLDCRCRAC of 122), as its card drives it.</summary>
<Collection("Attivita CRM")>
Public Class CrcracTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef ds As DataSet) As CLECRCRAC
    Dim oCle As New CLECRCRAC
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "CRACT", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim oCld As CLDCRCRAC = oCle.oCldCrac
    oCld.Execute("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = 7861")
    oCld.Execute("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', 7861, 'Lead delle attività 086')")
    oCld.Execute("DELETE FROM tabtaco WHERE codditt = 'DEMO' AND tb_codtaco = 7861")
    oCld.Execute("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_tipolc, tb_prevcons) VALUES ('DEMO', 7861, 'Telefonata', ' ', 'S')")
    ' An operator stored in upper case, as the card writes operators (the stand-in compares text
    ' case-sensitively, so the demo operator 'admin' would not be found as 'ADMIN').
    oCld.Execute("DELETE FROM operat WHERE opnome = 'ZZ086OP'")
    oCld.Execute("INSERT INTO operat (opnome, opdescont, opdescont2) VALUES ('ZZ086OP', 'Operatore', 'di prova')")
    ds = New DataSet
    Assert.True(oCle.ApriCract(Ditta, 0, ds))
    oCle.Nuovo()
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLDCRCRAC)
    oCld.Execute("DELETE FROM cractopp WHERE codditt = 'DEMO' AND cap_codcrac IN (SELECT ca_codcrac FROM cract WHERE codditt = 'DEMO' AND ca_codlead = 7861)")
    oCld.Execute("DELETE FROM cract WHERE codditt = 'DEMO' AND ca_codlead = 7861")
    oCld.Execute("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = 7861")
    oCld.Execute("DELETE FROM tabtaco WHERE codditt = 'DEMO' AND tb_codtaco = 7861")
    oCld.Execute("DELETE FROM operat WHERE opnome = 'ZZ086OP'")
  End Sub

  <Fact>
  Public Sub Salva_NuovaAttivita_ConOperatoreEInTabella()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRCRAC = Entity(ds)
    Try
      Dim dtr As DataRow = ds.Tables("CRACT").Rows(0)
      Dim lCodcrac As Integer = CInt(dtr!ca_codcrac)
      Assert.NotEqual(0, lCodcrac)
      dtr!ca_codlead = 7861
      dtr!ca_codtaco = 7861
      dtr!ca_oggetto = "Richiamare il cliente"
      dtr!ca_dataprev = New Date(2026, 5, 4)
      dtr!ca_opnomeinc = "zz086op"
      ds.Tables("CRACTOPP").Rows(0)!cap_opcrmincpr = "zz086op"
      Assert.Equal("Operatore di prova", ds.Tables("CRACTOPP").Rows(0)!xxo_nomeoperatore.ToString)
      Assert.True(oCle.Salva(False))
      Dim dtt As DataTable = oCle.oCldCrac.OpenRecordsetPar("SELECT ca_oggetto, ca_status FROM cract WHERE codditt = 'DEMO' AND ca_codcrac = @p0", CLE__APP.DBTIPO.DBAZI, lCodcrac)
      Assert.Equal("Richiamare il cliente", dtt.Rows(0)!ca_oggetto.ToString)
      Assert.Equal("D", dtt.Rows(0)!ca_status.ToString)
      ' The operator in charge is the one row of the involved operators.
      dtt = oCle.oCldCrac.OpenRecordsetPar("SELECT cap_opcrmincpr, cap_status FROM cractopp WHERE codditt = 'DEMO' AND cap_codcrac = @p0", CLE__APP.DBTIPO.DBAZI, lCodcrac)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("ZZ086OP", dtt.Rows(0)!cap_opcrmincpr.ToString)
    Finally
      Pulisci(oCle.oCldCrac)
    End Try
  End Sub

  <Fact>
  Public Sub Salva_RifiutaSenzaLeadOggettoOTipo()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRCRAC = Entity(ds)
    Try
      Dim dtr As DataRow = ds.Tables("CRACT").Rows(0)
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Inserire un codice lead diverso da 0"))
      dtr!ca_codlead = 7861
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("L'oggetto è un campo obbligatorio"))
      dtr!ca_oggetto = "Senza tipo"
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Il tipo attività è un campo obbligatorio"))
      Assert.Equal(0, oCle.oCldCrac.OpenRecordset("SELECT ca_codcrac FROM cract WHERE codditt = 'DEMO' AND ca_codlead = 7861").Rows.Count)
    Finally
      Pulisci(oCle.oCldCrac)
    End Try
  End Sub

  ''' <summary>An operator removed from the grid, then the activity deleted: the deletion goes through.</summary>
  <Fact>
  Public Sub Salva_Cancella_DopoRimozioneOperatore()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRCRAC = Entity(ds)
    Try
      Dim dtr As DataRow = ds.Tables("CRACT").Rows(0)
      Dim lCodcrac As Integer = CInt(dtr!ca_codcrac)
      dtr!ca_codlead = 7861
      dtr!ca_codtaco = 7861
      dtr!ca_oggetto = "Da cancellare"
      dtr!ca_dataprev = New Date(2026, 5, 4)
      ds.Tables("CRACTOPP").Rows(0)!cap_opcrmincpr = "zz086op"
      Assert.True(oCle.Salva(False))
      ds = New DataSet
      Assert.True(oCle.ApriCract(Ditta, lCodcrac, ds))
      ds.Tables("CRACTOPP").Rows(0).Delete()
      Assert.True(oCle.Salva(True), String.Join("|", lstMsg))
      Assert.Equal(0, oCle.oCldCrac.OpenRecordsetPar("SELECT ca_codcrac FROM cract WHERE codditt = 'DEMO' AND ca_codcrac = @p0", CLE__APP.DBTIPO.DBAZI, lCodcrac).Rows.Count)
    Finally
      Pulisci(oCle.oCldCrac)
    End Try
  End Sub

  ''' <summary>A planned time, then a non-forecast type: the activity is saved as done, with no planned time.</summary>
  <Fact>
  Public Sub Salva_TipoNonPrevisionale_SenzaOraPrevista()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRCRAC = Entity(ds)
    Try
      oCle.oCldCrac.Execute("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_tipolc, tb_prevcons) VALUES ('DEMO', 7862, 'Visita fatta', ' ', 'N')")
      Dim dtr As DataRow = ds.Tables("CRACT").Rows(0)
      Dim lCodcrac As Integer = CInt(dtr!ca_codcrac)
      dtr!ca_codlead = 7861
      dtr!ca_oggetto = "Visita"
      dtr!xx_oraprev = 10.3D
      dtr!ca_codtaco = 7862
      ds.Tables("CRACTOPP").Rows(0)!cap_opcrmincpr = "zz086op"
      Assert.True(oCle.Salva(False), String.Join("|", lstMsg))
      Dim dtt As DataTable = oCle.oCldCrac.OpenRecordsetPar("SELECT ca_status, ca_oraprev FROM cract WHERE codditt = 'DEMO' AND ca_codcrac = @p0", CLE__APP.DBTIPO.DBAZI, lCodcrac)
      Assert.Equal("E", dtt.Rows(0)!ca_status.ToString)
      Assert.Equal(0D, NTSCDec(dtt.Rows(0)!ca_oraprev))
    Finally
      Pulisci(oCle.oCldCrac)
      oCle.oCldCrac.Execute("DELETE FROM tabtaco WHERE codditt = 'DEMO' AND tb_codtaco = 7862")
    End Try
  End Sub
End Class
