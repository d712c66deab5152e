Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' The service's listener: it listens on a port, accepts the clients up to nConnMax (-1: none),
''' keeps one row per client in arConn (SckCli, RemoteIp, SbcVers) and the global log in
''' sbOutput, entries separated by "§". A client idle longer than the time-out is marked lost and
''' closed.
''' </summary>
Public Class SockListen
  Public nLogFull As Integer = 0
  Public nConnMax As Integer = 50
  Public sbOutput As New StringBuilder
  Public dttOutput As DataTable = Nothing
  Public arConn As New DataTable("CONN")

  Private oListener As TcpListener = Nothing
  Private thAscolto As Thread = Nothing
  Private tmrTimeOut As Timer = Nothing
  Private nMinuteTimeOut As Integer = 480

  Public Sub New()
    arConn.Columns.Add("SckCli", GetType(SockClient))
    arConn.Columns.Add("RemoteIp", GetType(String))
    arConn.Columns.Add("SbcVers", GetType(String))
  End Sub

  ''' <summary>The clients connected.</summary>
  Public ReadOnly Property nConnAttive() As Integer
    Get
      SyncLock arConn
        Return arConn.Rows.Count
      End SyncLock
    End Get
  End Property

  ''' <summary>
  ''' Starts listening on nPort, on the address nNetwork of the host's list (-1: all), given back
  ''' in strRete. False, with the reason in sbOutput, when it can't.
  ''' </summary>
  Public Function Start(ByVal nPort As Integer, ByVal nNetwork As Integer, ByRef strRete As String, ByVal nMinTimeOut As Integer, ByVal strWebDir As String) As Boolean
    Try
      Dim ip As IPAddress = IPAddress.Any
      If nNetwork >= 0 Then ip = Dns.GetHostEntry(Dns.GetHostName).AddressList(nNetwork)
      oListener = New TcpListener(ip, nPort)
      oListener.Start()
      strRete = ip.ToString
      nMinuteTimeOut = nMinTimeOut
      thAscolto = New Thread(AddressOf Ascolta)
      thAscolto.IsBackground = True
      thAscolto.Start()
      tmrTimeOut = New Timer(AddressOf ControllaTimeOut, Nothing, 60000, 60000)
      Log("Listen " & strRete & ":" & nPort)
      Return True
    Catch ex As Exception
      Log("Listen non avviata sulla porta " & nPort & ": " & ex.Message)
      oListener = Nothing
      Return False
    End Try
  End Function

  Private Sub Ascolta()
    Dim lst As TcpListener = oListener
    Do
      Dim tcp As TcpClient
      Try
        tcp = lst.AcceptTcpClient()
      Catch
        Exit Do
      End Try
      Dim strIp As String = CType(tcp.Client.RemoteEndPoint, IPEndPoint).Address.ToString
      If nConnMax < 0 OrElse nConnAttive >= nConnMax Then
        Log("Connessione rifiutata da " & strIp & " (" & nConnAttive & ":" & nConnMax & ")")
        tcp.Close()
        Continue Do
      End If
      Dim cli As New SockClient(Me, tcp)
      SyncLock arConn
        arConn.Rows.Add(cli, strIp, "")
        arConn.AcceptChanges()
      End SyncLock
      Log("Connessione da " & strIp)
      cli.Avvia()
    Loop
  End Sub

  Private Sub ControllaTimeOut(ByVal state As Object)
    Dim lst As New List(Of SockClient)
    SyncLock arConn
      For Each dtr As DataRow In arConn.Rows
        Dim cli As SockClient = CType(dtr("SckCli"), SockClient)
        If DateTime.Now.Subtract(cli.dtReq).TotalMinutes > nMinuteTimeOut Then lst.Add(cli)
      Next
    End SyncLock
    For Each cli As SockClient In lst
      cli.bConnLost = True
      Log("Connessione persa (time-out)")
      cli.ForceClose()
    Next
  End Sub

  ''' <summary>Takes the row of a closed client out of arConn.</summary>
  Friend Sub Rimuovi(ByVal cli As SockClient)
    SyncLock arConn
      For Each dtr As DataRow In arConn.Select()
        If dtr("SckCli") Is cli Then dtr.Delete()
      Next
      arConn.AcceptChanges()
    End SyncLock
  End Sub

  Friend Sub Log(ByVal strTesto As String)
    If nLogFull = 1 Then Return
    SyncLock sbOutput
      sbOutput.Append(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strTesto & "§")
    End SyncLock
  End Sub

  ''' <summary>Writes the global log to SBS_GLOBAL.LOG in the temp folder and gives its path.</summary>
  Public Function ScriviLogSuFile() As String
    Dim strFile As String = Path.Combine(Path.GetTempPath, "SBS_GLOBAL.LOG")
    Dim sb As New StringBuilder(sbOutput.ToString.Replace("§", "§" & ControlChars.CrLf))
    If dttOutput IsNot Nothing Then
      For Each dtr As DataRow In dttOutput.Rows
        sb.AppendLine(String.Join(" ", dtr.ItemArray))
      Next
    End If
    File.WriteAllText(strFile, sb.ToString)
    Return strFile
  End Function

  ''' <summary>Stops listening and closes the clients.</summary>
  Public Sub Ferma()
    If tmrTimeOut IsNot Nothing Then tmrTimeOut.Dispose()
    tmrTimeOut = Nothing
    If oListener IsNot Nothing Then oListener.Stop()
    oListener = Nothing
    Dim lst As New List(Of SockClient)
    SyncLock arConn
      For Each dtr As DataRow In arConn.Rows
        lst.Add(CType(dtr("SckCli"), SockClient))
      Next
    End SyncLock
    For Each cli As SockClient In lst
      cli.ForceClose()
    Next
    Log("Listen fermata")
  End Sub
End Class
