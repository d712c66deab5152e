Imports Xunit

''' <summary>112: the stock movement reasons (CLEMGCAUM on CLDMGCAUM, part 284).</summary>
Public Class CaumTest
  Private lstMsg As New List(Of String)
  Private strRisposta As String = "YES"

  Private Function Entity(ByRef ds As DataSet) As CLEMGCAUM
    Dim oCle As New CLEMGCAUM
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABCAUM", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_NOYES" Then lstMsg.Add(e.Message) : e.RetValue = strRisposta
                                 End Sub
    Pulisci(oCle)
    Assert.True(oCle.Apri(Ditta, ds))
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCle As CLEMGCAUM)
    oCle.oCldCaum.Execute("DELETE FROM tabcaum WHERE tb_codcaum IN (9112, 9113)")
    oCle.oCldCaum.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'Z' AND mm_numdoc = 9112")
  End Sub

  <Fact>
  Public Sub Salva_NuovaCausale_EInTabella()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEMGCAUM = Entity(ds)
    oCle.Nuovo()
    Dim dtr As DataRow = ds.Tables("TABCAUM").Rows(ds.Tables("TABCAUM").Rows.Count - 1)
    dtr!tb_codcaum = 9112
    dtr!tb_descaum = "Carico di prova"
    dtr!tb_carfor = 1
    dtr!tb_causec = 0
    Assert.True(oCle.Salva(False))
    Assert.False(oCle.RecordIsChanged)
    Dim dtt As DataTable = oCle.oCldCaum.OpenRecordset("SELECT tb_descaum, codditt FROM tabcaum WHERE tb_codcaum = 9112")
    Assert.Equal("Carico di prova", dtt.Rows(0)!tb_descaum.ToString)
    Assert.Equal(Ditta, dtt.Rows(0)!codditt.ToString)
    Assert.False(oCle.CheckCod("9112"))
    Pulisci(oCle)
  End Sub

  <Fact>
  Public Sub Salva_RifiutaDescrizioneVuotaECausaleMovimentata()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEMGCAUM = Entity(ds)
    oCle.Nuovo()
    Dim dtr As DataRow = ds.Tables("TABCAUM").Rows(ds.Tables("TABCAUM").Rows.Count - 1)
    dtr!tb_codcaum = 9113
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("Descrizione causale di magazzino obbligatoria"))
    ' A secondary reason that doesn't exist is put back.
    dtr!tb_causec = 0
    dtr!tb_causec = 9999
    Assert.Equal(0, CInt(dtr!tb_causec))
    Assert.Contains(lstMsg, Function(s) s.Contains("Codice causale secondaria inesistente"))
    dtr!tb_descaum = "Causale movimentata"
    dtr!tb_esist = 1
    Assert.True(oCle.Salva(False))
    ' Once movements use it, changing its stock flag asks first, and "NO" stops the save.
    oCle.oCldCaum.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_causale) VALUES ('DEMO', 'Z', 2026, ' ', 9112, 1, 9113)")
    strRisposta = "NO"
    dtr!tb_esist = -1
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("La causale risulta movimentata"))
    Assert.Equal(1, CInt(oCle.oCldCaum.OpenRecordset("SELECT tb_esist FROM tabcaum WHERE tb_codcaum = 9113").Rows(0)!tb_esist))
    Pulisci(oCle)
  End Sub

  ''' <summary>
  ''' With the program's activity log on (option ScriviActlog "-1"), a changed reason and a deleted one
  ''' each leave a line in actlog (M and A, keyed by the code); without it the save logs nothing.
  ''' </summary>
  <Fact>
  Public Sub Salva_ConActlog_ScriveModificaECancellazione()
    Dim ds As DataSet = Nothing
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim strLog As String = "SELECT al_tipo, al_oper, al_tabella, al_chiave, al_descr FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113' ORDER BY al_id"
    oCld.Execute("DELETE FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113'")
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSMGCAUM' AND rp_nomprop = 'ScriviActlog'")
    Try
      ' Without the option: a save writes no log.
      Dim oCle As CLEMGCAUM = Entity(ds)
      oCle.Nuovo()
      Dim dtr As DataRow = ds.Tables("TABCAUM").Rows(ds.Tables("TABCAUM").Rows.Count - 1)
      dtr!tb_codcaum = 9113
      dtr!tb_descaum = "Causale registrata"
      Assert.True(oCle.Salva(False))
      dtr!tb_descaum = "Causale cambiata senza log"
      Assert.True(oCle.Salva(False))
      Assert.Equal(0, oCld.OpenRecordset(strLog).Rows.Count)
      ' With it: the change and the deletion are logged.
      oCld.Execute("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES ('BSMGCAUM', 'OPZIONI', '.', ' ', 'ScriviActlog', '-1')")
      ds = New DataSet
      Assert.True(oCle.Apri(Ditta, ds))
      dtr = ds.Tables("TABCAUM").Select("tb_codcaum = 9113")(0)
      dtr!tb_descaum = "Causale cambiata"
      Assert.True(oCle.Salva(False))
      dtr.Delete()
      Assert.True(oCle.Salva(True))
      Dim dtt As DataTable = oCld.OpenRecordset(strLog)
      Assert.Equal(2, dtt.Rows.Count)
      Assert.Equal("M", dtt.Rows(0)!al_tipo.ToString)
      Assert.Equal("D", dtt.Rows(0)!al_oper.ToString)
      Assert.Equal("tabcaum", dtt.Rows(0)!al_tabella.ToString)
      Assert.Equal("UPDATE: Causali di magazzino (9113)", dtt.Rows(0)!al_descr.ToString)
      Assert.Equal("A", dtt.Rows(1)!al_tipo.ToString)
      Assert.Equal("DELETE: Causali di magazzino (9113)", dtt.Rows(1)!al_descr.ToString)
      Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codcaum FROM tabcaum WHERE tb_codcaum = 9113").Rows.Count)
    Finally
      oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSMGCAUM' AND rp_nomprop = 'ScriviActlog'")
      oCld.Execute("DELETE FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113'")
      oCld.Execute("DELETE FROM tabcaum WHERE tb_codcaum = 9113")
    End Try
  End Sub

  ''' <summary>Without the program's option, the application-wide activity log (ScriviActlogD) decides: a change is logged.</summary>
  <Fact>
  Public Sub Salva_SenzaOpzioneConActlogDellApp_ScriveLaModifica()
    Dim ds As DataSet = Nothing
    Dim strLog As String = "SELECT al_tipo FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113'"
    Dim oCle As CLEMGCAUM = Entity(ds)
    oCle.oCldCaum.Execute("DELETE FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113'")
    oCle.oCldCaum.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSMGCAUM' AND rp_nomprop = 'ScriviActlog'")
    Try
      oCle.Nuovo()
      Dim dtr As DataRow = ds.Tables("TABCAUM").Rows(ds.Tables("TABCAUM").Rows.Count - 1)
      dtr!tb_codcaum = 9113
      dtr!tb_descaum = "Causale registrata"
      Assert.True(oCle.Salva(False))
      oCle.oApp.ScriviActlogD = True
      ds = New DataSet
      Assert.True(oCle.Apri(Ditta, ds))
      ds.Tables("TABCAUM").Select("tb_codcaum = 9113")(0)!tb_descaum = "Causale cambiata"
      Assert.True(oCle.Salva(False))
      Dim dtt As DataTable = oCle.oCldCaum.OpenRecordset(strLog)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("M", dtt.Rows(0)!al_tipo.ToString)
    Finally
      oCle.oCldCaum.Execute("DELETE FROM actlog WHERE al_prog = 'BSMGCAUM' AND al_chiave = '9113'")
      Pulisci(oCle)
    End Try
  End Sub
End Class
