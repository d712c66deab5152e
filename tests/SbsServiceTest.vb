Imports System.IO
Imports System.Net.Sockets
Imports Xunit

''' <summary>123: the SBS service (SBS.exe), run as its own process on a free port, driven through its console commands.</summary>
Public Class SbsServiceTest

  <Fact>
  Public Sub Servizio_ContaEChiudeUnClientConnesso()
    Dim lst As New TcpListener(Net.IPAddress.Loopback, 0)
    lst.Start()
    Dim nPorta As Integer = CType(lst.LocalEndpoint, Net.IPEndPoint).Port
    lst.Stop()
    Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SBS.exe") & """ " & nPorta)
    psi.UseShellExecute = False
    psi.RedirectStandardInput = True
    psi.RedirectStandardOutput = True
    Dim sbOut As New Text.StringBuilder
    Using p As Process = Process.Start(psi)
      AddHandler p.OutputDataReceived, Sub(s, e)
                                         SyncLock sbOut
                                           sbOut.AppendLine(e.Data)
                                         End SyncLock
                                       End Sub
      p.BeginOutputReadLine()
      Dim Attendi = Function(strTesto As String) As Boolean
                      For i As Integer = 1 To 100
                        SyncLock sbOut
                          If sbOut.ToString.Contains(strTesto) Then Return True
                        End SyncLock
                        Threading.Thread.Sleep(100)
                      Next
                      Return False
                    End Function
      Try
        Assert.True(Attendi("Listen Started"))
        Using cli As New TcpClient("localhost", nPorta)
          Threading.Thread.Sleep(300)
          p.StandardInput.WriteLine("1")
          Assert.True(Attendi("Utenti attualmente connessi: 1:50"))
          p.StandardInput.WriteLine("5")
          Assert.True(Attendi("1 - "))
          p.StandardInput.WriteLine("6 1")
          Assert.True(Attendi("Connessione 1 chiusa."))
          ' The service closed the socket: the client reads the end of the stream.
          cli.ReceiveTimeout = 5000
          Assert.Equal(0, cli.GetStream.Read(New Byte(0) {}, 0, 1))
          p.StandardInput.WriteLine("1")
          Assert.True(Attendi("Utenti attualmente connessi: 0:50"))
        End Using
        p.StandardInput.WriteLine("QUIT")
        Assert.True(p.WaitForExit(10000))
        Assert.Equal(0, p.ExitCode)
      Finally
        If Not p.HasExited Then p.Kill()
      End Try
    End Using
  End Sub

  ''' <summary>A connection number that is not a number is refused with a message and the service goes on; the end of its input ends it cleanly.</summary>
  <Fact>
  Public Sub Servizio_NumeroDiConnessioneNonNumerico_Rifiutato()
    Dim lst As New TcpListener(Net.IPAddress.Loopback, 0)
    lst.Start()
    Dim nPorta As Integer = CType(lst.LocalEndpoint, Net.IPEndPoint).Port
    lst.Stop()
    Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SBS.exe") & """ " & nPorta)
    psi.UseShellExecute = False
    psi.RedirectStandardInput = True
    psi.RedirectStandardOutput = True
    Dim sbOut As New Text.StringBuilder
    Using p As Process = Process.Start(psi)
      AddHandler p.OutputDataReceived, Sub(s, e)
                                         SyncLock sbOut
                                           sbOut.AppendLine(e.Data)
                                         End SyncLock
                                       End Sub
      p.BeginOutputReadLine()
      Dim Attendi = Function(strTesto As String) As Boolean
                      For i As Integer = 1 To 100
                        SyncLock sbOut
                          If sbOut.ToString.Contains(strTesto) Then Return True
                        End SyncLock
                        Threading.Thread.Sleep(100)
                      Next
                      Return False
                    End Function
      Try
        Assert.True(Attendi("Listen Started"))
        p.StandardInput.WriteLine("6 uno")
        Assert.True(Attendi("Numero di connessione non valido (uno)"))
        p.StandardInput.WriteLine("8 due")
        Assert.True(Attendi("Numero di connessione non valido (due)"))
        p.StandardInput.WriteLine("1")
        Assert.True(Attendi("Utenti attualmente connessi: 0:50"))
        p.StandardInput.Close()
        Assert.True(p.WaitForExit(10000))
        Assert.Equal(0, p.ExitCode)
      Finally
        If Not p.HasExited Then p.Kill()
      End Try
    End Using
  End Sub
End Class
