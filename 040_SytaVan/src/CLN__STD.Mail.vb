Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' Stand-in: the mail account passwords are stored in a hidden form whose decoding is not
  ''' available here. It decodes nothing: it reports that the password can't be decoded.
  ''' </summary>
  Public Shared Sub Decodifica(ByRef strTesto As String)
    Throw New NotSupportedException("Decodifica delle password cifrate non disponibile: impossibile decodificare la password memorizzata.")
  End Sub

  ''' <summary>Marks in the trace the start of a worker job (sending mail) with its thread.</summary>
  Public Shared Sub TraceStart()
    Trace.WriteLine("Avvio " & Now.ToString("yyyy-MM-dd HH:mm:ss") & " thread " & System.Threading.Thread.CurrentThread.ManagedThreadId)
  End Sub
End Class
