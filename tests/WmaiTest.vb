Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>
''' 057: the outgoing mail (CLEXXWMAI on CLDXXWMAI, 275) as CLE__SEND drives it: Init, the
''' operator's senders, SpedisciEmail. No SMTP server is reachable here: the account points at a
''' closed port of this machine, so the send stops at the connection and the message stays composed
''' and stored in the outgoing mail.
''' </summary>
Public Class WmaiTest
  Private Const Email As String = "wmai9701@example.test"
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEXXWMAI
    Dim oCle As New CLEXXWMAI
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    oCle.strAllegatiDir = Path.Combine(Path.GetTempPath, "sytavan_wmai")
    Return oCle
  End Function

  Private Shared Function PortaChiusa() As Integer
    Dim l As New TcpListener(IPAddress.Loopback, 0)
    l.Start()
    Dim n As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
    l.Stop()
    Return n
  End Function

  Private Shared Sub Pulisci(ByVal oCld As CLDXXWMAI)
    oCld.ExecutePar("DELETE FROM emails WHERE em_mitt = @p0", CLE__APP.DBTIPO.DBAZI, Email)
    oCld.ExecutePar("DELETE FROM emailconf WHERE em_email = @p0", CLE__APP.DBTIPO.DBAZI, Email)
    oCld.ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_progr = 9701", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  Private Shared Sub Account(ByVal oCld As CLDXXWMAI)
    oCld.ExecutePar("INSERT INTO emailconf (em_email, em_user, em_nomeservu, em_portaservu, em_securecu, em_configu, em_useimap) VALUES (@p0, @p1, '127.0.0.1', @p2, 'N', 'N', 'N')",
                    CLE__APP.DBTIPO.DBAZI, Email, Operatore, PortaChiusa())
  End Sub

  <Fact>
  Public Sub SpedisciEmail_ComponeESalvaInUscita_SenzaServer()
    Dim oCle As CLEXXWMAI = Entity()
    Pulisci(oCle.oCldWmai)
    Try
      Account(oCle.oCldWmai)
      oCle.oCldWmai.ExecutePar("INSERT INTO organig (codditt, og_progr, og_coperat, og_email, og_descont, og_descont2) VALUES (@p0, 9701, @p1, @p2, 'Mario', 'Prova')",
                               CLE__APP.DBTIPO.DBAZI, Ditta, Operatore, Email)
      Dim dttMitt As New DataTable
      Assert.True(oCle.CaricaMittenti(Operatore, dttMitt))
      Dim strMitt As String = Email & " - " & Ditta
      Assert.Equal(strMitt, dttMitt.Rows(0)!codditt.ToString)

      Dim ds As New DataSet
      Assert.True(oCle.LeggiStrutturaDB(ds))
      ds.Tables("EMAILS").Rows(0)!em_oggetto = "Prova 9701"
      Assert.False(oCle.SpedisciEmail(strMitt, "uno@example.test;due@example.test", "", "", "", "Testo di prova", New ArrayList, "N", False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Impossibile contattare il server"))

      ' Composed as it would have gone out ...
      Assert.Contains("From: ""Mario Prova"" <" & Email & ">", oCle.strEmailGlob)
      Assert.Contains("To: uno@example.test, due@example.test", oCle.strEmailGlob)
      Assert.Contains("Subject: Prova 9701", oCle.strEmailGlob)
      Assert.Contains("Testo di prova", oCle.strEmailGlob)
      ' ... and kept among the outgoing mail.
      Dim dsLetta As New DataSet
      Assert.True(oCle.oCldWmai.LeggiDatiEmail(oCle.lBozza, dsLetta))
      Dim dtr As DataRow = dsLetta.Tables("EMAILS").Rows(0)
      Assert.Equal("Posta in uscita", dtr!em_cartella.ToString)
      Assert.Equal("Prova 9701", dtr!em_oggetto.ToString)
      Assert.Equal(Ditta, dtr!codditt.ToString)
    Finally
      Pulisci(oCle.oCldWmai)
    End Try
  End Sub

  <Fact>
  Public Sub SpedisciEmail_UtenteFuoriOrganizzazione_NonSpedisceNeSalva()
    Dim oCle As CLEXXWMAI = Entity()
    Pulisci(oCle.oCldWmai)
    Try
      Account(oCle.oCldWmai)
      Assert.False(oCle.SpedisciEmail(Email & " - NODITTA97", "uno@example.test", "", "", "", "Testo", New ArrayList, "N", False))
      Assert.Contains(lstMsg, Function(s) s.Contains("non è codificato nell'organizzazione aziendale"))
      Assert.Equal(0, oCle.lBozza)
      Assert.Equal(0, oCle.oCldWmai.OpenRecordsetPar("SELECT em_id FROM emails WHERE em_mitt = @p0", CLE__APP.DBTIPO.DBAZI, Email).Rows.Count)
    Finally
      Pulisci(oCle.oCldWmai)
    End Try
  End Sub

  <Fact>
  Public Sub InviaMessaggio_RigheConPunto_ArrivanoIntatte()
    Dim oCle As CLEXXWMAI = Entity()
    Dim ms As New MemoryStream
    oCle.swOut = New StreamWriter(ms)
    oCle.srIn = New StreamReader(New MemoryStream(Text.Encoding.ASCII.GetBytes("354 Avanti" & vbCrLf & "250 OK" & vbCrLf)))
    Assert.True(oCle.InviaMessaggio("Fine frase." & vbCrLf & ".inizio"))
    ' Lines starting with a dot are doubled (the server takes one away), the others go as they are.
    Assert.Equal("DATA" & vbCrLf & "Fine frase." & vbCrLf & "..inizio" & vbCrLf & "." & vbCrLf, Text.Encoding.ASCII.GetString(ms.ToArray))
  End Sub

  <Fact>
  Public Sub Connessione_SalutoConIlNomeDelServer_TieneIlServerDellAccount()
    Dim oCle As CLEXXWMAI = Entity()
    Dim l As New TcpListener(IPAddress.Loopback, 0)
    l.Start()
    Dim t As Threading.Tasks.Task = Threading.Tasks.Task.Run(
      Sub()
        Using c As TcpClient = l.AcceptTcpClient(), w As New StreamWriter(c.GetStream())
          w.Write("220 mx1.interno.example ESMTP" & vbCrLf)
          w.Flush()
          Threading.Thread.Sleep(300)
        End Using
      End Sub)
    Try
      Assert.True(oCle.Connessione("127.0.0.1", CType(l.LocalEndpoint, IPEndPoint).Port, False))
      ' The name TLS checks the certificate against (Login, STARTTLS) is the account's server.
      Assert.Equal("127.0.0.1", oCle.strServer)
    Finally
      t.Wait()
      If oCle.oTcpClient IsNot Nothing Then oCle.oTcpClient.Close()
      l.Stop()
    End Try
  End Sub
End Class
