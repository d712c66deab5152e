Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class CLE__BASN
  ''' <summary>
  ''' LogStart with bAppend: True goes on writing an existing log of that name (a new header is
  ''' appended), False starts it anew as LogStart(strName, strDescr) does.
  ''' </summary>
  Public Overridable Function LogStart(ByVal strName As String, ByVal strDescr As String, ByVal bAppend As Boolean) As Boolean
    If Not bAppend Then Return LogStart(strName, strDescr)
    Try
      LogFileName = Path.Combine(oApp.Dir, strName & ".log")
      nCountLog = 0
      Using w As New StreamWriter(LogFileName, True)
        w.WriteLine("--------------------------------------------------------------------")
        If strDescr <> "" Then w.WriteLine(strDescr)
        w.WriteLine("Operazione avviata il " & NTSCStr(Now) & " dall'operatore '" & oApp.User.Nome & "'")
        w.WriteLine("--------------------------------------------------------------------")
      End Using
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
