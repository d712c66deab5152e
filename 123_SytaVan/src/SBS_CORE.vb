Option Strict Off
Option Explicit On

''' <summary>
''' The service started in its "SBS_PID" mode (first argument "SBS_PID" followed by the number of
''' the SBS process it belongs to): it runs as long as that process does, and ends with it or at
''' once when there is none.
''' </summary>
Public Module SBS_CORE
  Public Sub Main(ByVal args() As String)
    Dim nPid As Integer = CInt(Val(args(0).Substring(7)))
    Try
      Process.GetProcessById(nPid).WaitForExit()
    Catch ex As ArgumentException
      ' Nessun processo SBS con quel numero.
    End Try
  End Sub
End Module
