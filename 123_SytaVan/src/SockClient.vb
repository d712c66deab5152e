Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A client connected to the service: what it sends is read line by line on a thread of its own
''' and kept in its log (sbLog, entries separated by "§"); dtReq is the time of its last request.
''' Closing it (ForceClose, or the client going away) takes its row out of the listener's arConn.
''' </summary>
Public Class SockClient
  Public sbLog As New StringBuilder
  Public strUser As String = ""
  Public strDeviceName As String = ""
  Public nSessionID As Integer = 0
  Public strParams As String = ""
  Public bConnLost As Boolean = False
  Public dtReq As DateTime = DateTime.Now
  ''' <summary>The session process started for the client; Nothing until one is.</summary>
  Public pBusnet As Process = Nothing

  Private oListen As SockListen
  Private oTcp As TcpClient
  Private bChiuso As Boolean = False

  Public Sub New(ByVal listen As SockListen, ByVal tcp As TcpClient)
    oListen = listen
    oTcp = tcp
  End Sub

  Friend Sub Avvia()
    Dim th As New Thread(AddressOf Leggi)
    th.IsBackground = True
    th.Start()
  End Sub

  Private Sub Leggi()
    Try
      Using rd As New StreamReader(oTcp.GetStream, Encoding.UTF8)
        Do
          Dim strRiga As String = rd.ReadLine()
          If strRiga Is Nothing Then Exit Do
          dtReq = DateTime.Now
          SyncLock sbLog
            sbLog.Append(dtReq.ToString("yyyy-MM-dd HH:mm:ss") & " " & strRiga & "§")
          End SyncLock
          If oListen.nLogFull = -1 Then oListen.Log(strRiga)
        Loop
      End Using
    Catch
    End Try
    ForceClose()
  End Sub

  ''' <summary>Closes the client's log: what it holds is written to SBS_&lt;session&gt;.LOG in the temp folder.</summary>
  Public Sub SbsLogClose()
    SyncLock sbLog
      If sbLog.Length = 0 Then Return
      File.AppendAllText(Path.Combine(Path.GetTempPath, "SBS_" & nSessionID & ".LOG"), sbLog.ToString.Replace("§", "§" & ControlChars.CrLf))
    End SyncLock
  End Sub

  ''' <summary>Closes the connection and takes the client out of the listener's list.</summary>
  Public Sub ForceClose()
    SyncLock Me
      If bChiuso Then Return
      bChiuso = True
    End SyncLock
    Try
      oTcp.Close()
    Catch
    End Try
    oListen.Rimuovi(Me)
    oListen.Log("Connessione chiusa")
  End Sub
End Class
