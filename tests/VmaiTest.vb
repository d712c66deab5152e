Imports System.IO
Imports Xunit

''' <summary>
''' 222: the message viewer (CLEXXVMAI on CLDXXVMAI, 276): a stored message opened with its inline
''' image taken from the attachment store, then deleted with its attachments; a link to a missing
''' document refused at save.
''' </summary>
Public Class VmaiTest
  Private Const Id As Integer = 970001
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEXXVMAI
    Dim oCle As New CLEXXVMAI
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    oCle.strAllegatiDir = Path.Combine(Path.GetTempPath, "sytavan_vmai")
    oCle.strCartellaID = "vmai9701t"
    oCle.strDittaCorrente = Ditta
    Return oCle
  End Function

  Private Shared Sub Messaggio(ByVal oCld As CLDXXVMAI)
    oCld.ExecutePar("DELETE FROM emailall WHERE ema_id = @p0", CLE__APP.DBTIPO.DBAZI, Id)
    oCld.ExecutePar("DELETE FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id)
    oCld.ExecutePar("INSERT INTO emails (em_id, codditt, em_oggetto, em_tptesto, em_testomsg, em_mailserver, em_cartella, em_letta, em_tipork, em_anno, em_serie, em_numord, em_codoppo, em_codcrac)" &
                    " VALUES (@p0, @p1, 'Prova 9701', 'H', '<html><body><img src=""cid:img1@x""></body></html>', 'vmai9701@example.test', 'Posta in arrivo', 'N', '-', 0, ' ', 0, 0, 0)",
                    CLE__APP.DBTIPO.DBAZI, Id, Ditta)
  End Sub

  <Fact>
  Public Sub Apri_MostraLImmagineInLinea_ECancellaConGliAllegati()
    Dim oCle As CLEXXVMAI = Entity()
    Dim oCld As CLDXXVMAI = oCle.oCldVmai
    Messaggio(oCld)
    oCld.ExecutePar("INSERT INTO emailall (codditt, ema_id, ema_riga, ema_folder, ema_nomf, ema_cid) VALUES (@p0, @p1, 1, 'vmai9701', 'logo.txt', '<img1@x>')", CLE__APP.DBTIPO.DBAZI, Ditta, Id)
    Dim strStore As String = oCle.strAllegatiDir & "\allegati\vmai9701"
    Directory.CreateDirectory(strStore)
    File.WriteAllText(strStore & "\1", Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("ciao")))

    Dim strHtml As String = ""
    Dim ds As New DataSet
    Assert.True(oCle.Apri(Id, strHtml, ds), String.Join(" | ", lstMsg))
    Assert.Equal("Prova 9701", ds.Tables("EMAILS").Rows(0)!em_oggetto.ToString)
    Dim strLocale As String = oCle.oApp.Dir & "\allegati\vmai9701t\logo.txt"
    Assert.Contains("<img src=""" & strLocale & """>", strHtml)
    Assert.True(File.Exists(strLocale), String.Join(" | ", lstMsg))
    Assert.Equal("ciao", File.ReadAllText(strLocale))

    Assert.True(oCle.Cancella(Ditta, Id))
    Assert.Equal(0, oCld.OpenRecordsetPar("SELECT em_id FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows.Count)
    Assert.Equal(0, oCld.OpenRecordsetPar("SELECT ema_id FROM emailall WHERE ema_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows.Count)
    Assert.False(Directory.Exists(strStore))
  End Sub

  <Fact>
  Public Sub Salva_DocumentoInesistente_Rifiutato()
    Dim oCle As CLEXXVMAI = Entity()
    Dim oCld As CLDXXVMAI = oCle.oCldVmai
    Messaggio(oCld)
    Try
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Id, "", ds), String.Join(" | ", lstMsg))
      Dim dtr As DataRow = ds.Tables("EMAILS").Rows(0)
      dtr!em_tipork = "A"
      dtr!em_anno = 2099
      dtr!em_serie = "Z"
      dtr!em_numord = 97019
      Assert.False(oCle.Salva())
      Assert.Contains(lstMsg, Function(s) s.Contains("Documento inesistente"))
      Assert.Equal(0, CLN__STD.NTSCInt(dtr!em_numord))
      Assert.Equal("-", oCld.OpenRecordsetPar("SELECT em_tipork FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id).Rows(0)!em_tipork.ToString)
    Finally
      oCld.ExecutePar("DELETE FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id)
    End Try
  End Sub

  ''' <summary>A version of an offer that does not exist: refused with the rest of the offer's key, the row keeps version 0.</summary>
  <Fact>
  Public Sub Versione_OffertaInesistente_Azzerata()
    Dim oCle As CLEXXVMAI = Entity()
    Dim oCld As CLDXXVMAI = oCle.oCldVmai
    Messaggio(oCld)
    Try
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Id, "", ds), String.Join(" | ", lstMsg))
      Dim dtr As DataRow = ds.Tables("EMAILS").Rows(0)
      dtr!em_anno = 2099
      dtr!em_serie = "Z"
      dtr!em_numord = 97019
      dtr!em_vers = 3
      Assert.Contains(lstMsg, Function(s) s.Contains("Offerta inesistente"))
      Assert.Equal(0, CLN__STD.NTSCInt(dtr!em_numord))
      Assert.Equal(0, CLN__STD.NTSCInt(dtr!em_vers))
    Finally
      oCld.ExecutePar("DELETE FROM emails WHERE em_id = @p0", CLE__APP.DBTIPO.DBAZI, Id)
    End Try
  End Sub
End Class
