Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' The newer entity base: CLE__BASE (data class, dsShared, RemoteEvent) plus what its heirs share:
''' the common entity (oCleComm, the CLELBMENU that the form hands to Init), the company's module
''' masks, the customization hook (CustomClass) and the run log (LogStart, LogWrite, LogStop).
''' </summary>
Partial Public Class CLE__BASN
  Inherits CLE__BASE

  ''' <summary>The common entity (CLELBMENU) given to Init as oCleLbmenu.</summary>
  Public oCleComm As Object
  ''' <summary>The customization class that CheckInvokeCustomFunction asks first (none by default).</summary>
  Public CustomClass As Object = Nothing
  ''' <summary>Whether the company keeps stock by plant, and the operator's plant.</summary>
  Public dtoGestStab As New GestStab
  ''' <summary>Messages written to the log since LogStart (LogWrite with bIncrementaCount).</summary>
  Public nCountLog As Integer = 0
  ''' <summary>The file of the run log, set by LogStart.</summary>
  Public LogFileName As String = ""

  Public Class GestStab
    Public bGestStab As Boolean = False
    Public nCodStab As Integer = 0
  End Class

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCleComm = oCleLbmenu
    Return True
  End Function

#Region " Moduli della ditta "
  ''' <summary>The company's module masks, as CLE__APP's activation key holds them.</summary>
  Public Overridable Function ModuliDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliAzienda
  End Function

  Public Overridable Function ModuliExtDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliExtAzienda
  End Function

  Public Overridable Function ModuliSupDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliSupAzienda
  End Function

  Public Overridable Function ModuliSupExtDittaDitt(ByVal strDitta As String) As Integer
    Return oApp.ActKey.ModuliSupExtAzienda
  End Function
#End Region

#Region " Log "
  ''' <summary>Starts the run log strName.log in the application's folder: a new file with a header.</summary>
  Public Overridable Function LogStart(ByVal strName As String, Optional ByVal strDescr As String = "") As Boolean
    Try
      LogFileName = Path.Combine(oApp.Dir, strName & ".log")
      nCountLog = 0
      Using w As New StreamWriter(LogFileName, False)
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

  ''' <summary>Appends strMsg to the log; bIncrementaCount counts it among the messages (nCountLog).</summary>
  Public Overridable Function LogWrite(ByVal strMsg As String, ByVal bIncrementaCount As Boolean) As Boolean
    Try
      If LogFileName = "" Then Return False
      File.AppendAllText(LogFileName, strMsg & vbCrLf)
      If bIncrementaCount Then nCountLog += 1
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Closes the log with a footer.</summary>
  Public Overridable Sub LogStop()
    If LogFileName = "" Then Exit Sub
    LogWrite("--------------------------------------------------------------------" & vbCrLf & "Operazione terminata il " & NTSCStr(Now), False)
  End Sub
#End Region
End Class
