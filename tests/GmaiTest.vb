Imports System.IO
Imports Xunit

''' <summary>
''' 053: the mail receiver (CLEEMGMAI on CLDEMGMAI, 277). No POP3/IMAP server is reachable here:
''' the message is read from a saved mailbox file (SimulaDaFile), parsed, linked to the sender's
''' contact and stored with its recipients, as a download stores it.
''' </summary>
Public Class GmaiTest
  Private Const Account As String = "gmai9702@example.test"
  Private Const Mitt As String = "mittente9702@example.test"
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEEMGMAI
    Dim oCle As New CLEEMGMAI
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    oCle.strDittaCorrente = Ditta
    oCle.strAllegatiDir = Path.Combine(Path.GetTempPath, "sytavan_gmai")
    Assert.True(oCle.PreparaTabelle())
    Return oCle
  End Function

  Private Shared Sub Pulisci(ByVal oCld As CLDEMGMAI)
    Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT em_id FROM emails WHERE em_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account)
    For Each dtr As DataRow In dtt.Rows
      oCld.ExecutePar("DELETE FROM emaildes WHERE emd_id = @p0", CLE__APP.DBTIPO.DBAZI, dtr!em_id)
      oCld.ExecutePar("DELETE FROM emailall WHERE ema_id = @p0", CLE__APP.DBTIPO.DBAZI, dtr!em_id)
    Next
    oCld.ExecutePar("DELETE FROM emails WHERE em_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account)
    oCld.ExecutePar("DELETE FROM emailconf WHERE em_email = @p0", CLE__APP.DBTIPO.DBAZI, Account)
    oCld.ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_progr = 9702", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  <Fact>
  Public Sub SimulaDaFile_RiceveESalvaConMittenteCollegato()
    Dim oGmai As CLEEMGMAI = Entity()
    Dim oCld As CLDEMGMAI = oGmai.oCldGmai
    Pulisci(oCld)
    Try
      oCld.ExecutePar("INSERT INTO emailconf (em_email, em_user) VALUES (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Account, Operatore)
      oCld.ExecutePar("INSERT INTO organig (codditt, og_progr, og_coperat, og_email, og_codlead, og_conto, og_coddest) VALUES (@p0, 9702, @p1, @p2, 0, 0, 0)",
                      CLE__APP.DBTIPO.DBAZI, Ditta, Operatore, Mitt)
      Dim strFile As String = Path.Combine(Path.GetTempPath, "gmai9702.eml")
      File.WriteAllText(strFile, "From: Mario Rossi <" & Mitt & ">" & vbCrLf &
        "To: " & Account & ", Altro <altro9702@example.test>" & vbCrLf &
        "Subject: Ricevuta 9702" & vbCrLf &
        "Date: Tue, 01 Dec 2026 10:20:30 +0100" & vbCrLf &
        "Message-ID: <9702@example.test>" & vbCrLf &
        "MIME-Version: 1.0" & vbCrLf &
        "Content-Type: text/plain; charset=""utf-8""" & vbCrLf & vbCrLf &
        "Testo ricevuto 9702" & vbCrLf)
      oGmai.SimulaDaFile(strFile)

      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM emails WHERE em_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account)
      Assert.True(dtt.Rows.Count = 1, String.Join(" | ", lstMsg) & " | " & oGmai.strLastError)
      Dim dtr As DataRow = dtt.Rows(0)
      Assert.Equal("Ricevuta 9702", dtr!em_oggetto.ToString)
      Assert.Equal(Mitt, dtr!em_mitt.ToString)
      Assert.Contains("Testo ricevuto 9702", dtr!em_testomsg.ToString)
      ' The sender is the organization's internal contact of the operator.
      Assert.Equal("I", dtr!em_tipomitt.ToString)
      Assert.Equal(Operatore, dtr!em_opmitt.ToString)
      Assert.Equal(Ditta, dtr!codditt.ToString)
      Dim dttDest As DataTable = oCld.OpenRecordsetPar("SELECT emd_dest FROM emaildes WHERE emd_id = @p0 ORDER BY emd_riga", CLE__APP.DBTIPO.DBAZI, dtr!em_id)
      Assert.Equal(2, dttDest.Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
  <Fact>
  Public Sub Scarica_ServerNonRaggiungibile_NessunaEmail()
    Dim oGmai As CLEEMGMAI = Entity()
    Dim oCld As CLDEMGMAI = oGmai.oCldGmai
    Pulisci(oCld)
    Try
      ' The account's POP3 server is a closed port of this machine.
      Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
      l.Start()
      Dim nPorta As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
      l.Stop()
      oCld.ExecutePar("INSERT INTO emailconf (em_email, em_user, em_nomeserv, em_portaserv, em_securec, em_useimap, em_pwdmail) VALUES (@p0, @p1, '127.0.0.1', @p2, 'N', 'N', 'x')",
                      CLE__APP.DBTIPO.DBAZI, Account, Operatore, nPorta)
      oGmai.Scarica(Account)
      Dim dtFine As Date = Now.AddSeconds(30)
      While oGmai.bInThread AndAlso Now < dtFine
        Threading.Thread.Sleep(100)
      End While
      Assert.False(oGmai.bInThread)
      ' The start runs in batch here, so the messages are collected in strErrorMsgBox.
      Dim lstErr As List(Of String) = oGmai.strErrorMsgBox.Cast(Of String).ToList
      Assert.Contains(lstErr, Function(s) s.Contains("Collegamento al server non riuscito"))
      Assert.Contains(lstErr, Function(s) s.Contains("Connessione non riuscita a") AndAlso s.Contains(Account))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT em_id FROM emails WHERE em_mailserver = @p0", CLE__APP.DBTIPO.DBAZI, Account).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' With the secure password option (AUTHSECURE) set, the download logs in with the secure password: a POP3 server whose
  ''' greeting offers none is answered "Password sicura non supportata dal server.", with no USER sent.
  ''' </summary>
  <Fact>
  Public Sub Scarica_PasswordSicura_UsataAlCollegamento()
    Dim oGmai As CLEEMGMAI = Entity()
    Dim oCld As CLDEMGMAI = oGmai.oCldGmai
    Dim par As Object() = {"BSEMGMAI", "OPZIONIUT", ".", "AUTHSECURE", " ", "-1"}
    Dim strDel As String = "DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3"
    Pulisci(oCld)
    oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
    Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    l.Start()
    Try
      oCld.ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p4, @p4, @p4, @p3, @p5)",
                      CLE__APP.DBTIPO.DBPRC, par)
      oCld.ExecutePar("INSERT INTO emailconf (em_email, em_user, em_nomeserv, em_portaserv, em_securec, em_useimap, em_pwdmail) VALUES (@p0, @p1, '127.0.0.1', @p2, 'N', 'N', 'x')",
                      CLE__APP.DBTIPO.DBAZI, Account, Operatore, CType(l.LocalEndpoint, Net.IPEndPoint).Port)
      ' The server greets, takes one line (or none in 5 seconds) and closes.
      Dim lstRicevute As New List(Of String)
      Dim tServer As Threading.Tasks.Task = Threading.Tasks.Task.Run(
        Sub()
          Using c As Net.Sockets.TcpClient = l.AcceptTcpClient
            c.ReceiveTimeout = 5000
            Dim sr As New StreamReader(c.GetStream)
            Dim sw As New StreamWriter(c.GetStream)
            sw.WriteLine("+OK POP3 pronto")
            sw.Flush()
            Try
              lstRicevute.Add(sr.ReadLine)
            Catch ex As IOException
            End Try
          End Using
        End Sub)
      oGmai.Scarica(Account)
      Dim dtFine As Date = Now.AddSeconds(30)
      While oGmai.bInThread AndAlso Now < dtFine
        Threading.Thread.Sleep(100)
      End While
      Assert.False(oGmai.bInThread)
      Assert.True(tServer.Wait(10000))
      Dim lstErr As List(Of String) = oGmai.strErrorMsgBox.Cast(Of String).ToList
      Assert.Contains(lstErr, Function(s) s.Contains("Password sicura non supportata dal server."))
      Assert.DoesNotContain(lstRicevute, Function(s) s IsNot Nothing AndAlso s.StartsWith("USER"))
    Finally
      l.Stop()
      Pulisci(oCld)
      oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBPRC, par)
    End Try
  End Sub

  ''' <summary>A quoted-printable text whose second-to-last character is "=" keeps its decoded text.</summary>
  <Fact>
  Public Sub DecodeQP_UgualePenultimo_TestoConservato()
    Dim oGmai As CLEEMGMAI = Entity()
    Assert.StartsWith("Testo ricevuto = 9702", oGmai.DecodeQP("Testo ricevuto =3D 9702=0".ToCharArray))
  End Sub

  ''' <summary>
  ''' A POP3 server on this machine: it greets with strSaluto, answers each line it gets with fRisposta
  ''' (keeping the lines in lstRicevute) and closes when the client does or after 3 seconds of silence.
  ''' </summary>
  Private Shared Function ServerPop3(ByVal l As Net.Sockets.TcpListener, ByVal strSaluto As String, ByVal fRisposta As Func(Of String, String),
                                     ByVal lstRicevute As List(Of String)) As Threading.Tasks.Task
    Return Threading.Tasks.Task.Run(
      Sub()
        Using c As Net.Sockets.TcpClient = l.AcceptTcpClient
          c.ReceiveTimeout = 3000
          Dim sr As New StreamReader(c.GetStream)
          Dim sw As New StreamWriter(c.GetStream)
          sw.WriteLine(strSaluto)
          sw.Flush()
          Try
            Dim strRiga As String = sr.ReadLine
            While strRiga IsNot Nothing
              lstRicevute.Add(strRiga)
              sw.WriteLine(fRisposta(strRiga))
              sw.Flush()
              strRiga = sr.ReadLine
            End While
          Catch ex As IOException
          End Try
        End Using
      End Sub)
  End Function

  ''' <summary>In thread mode the 9-argument Connessione hands the session's streams to the caller.</summary>
  <Fact>
  Public Sub Connessione_ModoThread_StreamAlChiamante()
    Dim oGmai As CLEEMGMAI = Entity()
    Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    l.Start()
    Dim tServer As Threading.Tasks.Task = ServerPop3(l, "+OK POP3 pronto", Function(s) "-ERR utente sconosciuto", New List(Of String))
    Dim sw As StreamWriter = Nothing
    Dim sr As StreamReader = Nothing
    Try
      Assert.False(oGmai.Connessione("127.0.0.1", CType(l.LocalEndpoint, Net.IPEndPoint).Port, Account, "x", False, False, True, sw, sr))
      Assert.NotNull(sw)
      Assert.NotNull(sr)
      Assert.Null(oGmai.swOut)
    Finally
      If sw IsNot Nothing Then sw.Close()
      If oGmai.swOut IsNot Nothing Then oGmai.swOut.Close()
      Assert.True(tServer.Wait(10000))
      l.Stop()
    End Try
  End Sub

  ''' <summary>A reconnection to a server that can't be reached reports the failure.</summary>
  <Fact>
  Public Sub Riconnessione_ServerNonRaggiungibile_Fallisce()
    Dim oGmai As CLEEMGMAI = Entity()
    Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    l.Start()
    oGmai.lPortaGLOB = CType(l.LocalEndpoint, Net.IPEndPoint).Port
    l.Stop()
    oGmai.strServerGLOB = "127.0.0.1"
    oGmai.strEmailGLOB = Account
    Assert.False(oGmai.Riconnessione(Nothing, Nothing))
  End Sub

  ''' <summary>The id of one message (UIDL n) is read from the server's one-line reply.</summary>
  <Fact>
  Public Sub IdEmail_UnMessaggio_RispostaSuUnaRiga()
    Dim dttID As DataTable = Nothing
    Dim lstRicevute As List(Of String) = ConServerPop3("+OK 2 uid9702", Sub(oGmai) Assert.True(oGmai.IdEmail(dttID, 2)))
    Assert.Equal({"UIDL 2"}, lstRicevute)
    Assert.Equal(1, dttID.Rows.Count)
    Assert.Equal("2", dttID.Rows(0)!strMsg.ToString)
    Assert.Equal("uid9702", dttID.Rows(0)!strId.ToString)
  End Sub

  ''' <summary>The mailbox's totals (STAT) are read from the server's one-line reply.</summary>
  <Fact>
  Public Sub StatEmail_RispostaSuUnaRiga()
    Dim lTot, lByte As Integer
    Dim lstRicevute As List(Of String) = ConServerPop3("+OK 3 9702", Sub(oGmai) Assert.True(oGmai.StatEmail(lTot, lByte)))
    Assert.Equal({"STAT"}, lstRicevute)
    Assert.Equal(3, lTot)
    Assert.Equal(9702, lByte)
  End Sub

  ''' <summary>Runs aAzione on an entity whose session is open on ServerPop3, which answers strRisposta; returns the lines the server got.</summary>
  Private Function ConServerPop3(ByVal strRisposta As String, ByVal aAzione As Action(Of CLEEMGMAI)) As List(Of String)
    Dim oGmai As CLEEMGMAI = Entity()
    Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    l.Start()
    Dim lstRicevute As New List(Of String)
    Dim tServer As Threading.Tasks.Task = ServerPop3(l, "+OK POP3 pronto", Function(s) strRisposta, lstRicevute)
    Dim c As New Net.Sockets.TcpClient("127.0.0.1", CType(l.LocalEndpoint, Net.IPEndPoint).Port)
    Try
      oGmai.srIn = New StreamReader(c.GetStream)
      oGmai.swOut = New StreamWriter(c.GetStream)
      oGmai.srIn.ReadLine()
      aAzione(oGmai)
    Finally
      c.Close()
      Assert.True(tServer.Wait(10000))
      l.Stop()
    End Try
    Return lstRicevute
  End Function
End Class
