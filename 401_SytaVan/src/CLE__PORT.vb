Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text

''' <summary>
''' The raw port of a printer (the thermal label printers of FRMMGETTE's direct print): OpenPort
''' names the printer, StartDocPort/StartPagePort begin a job, WritePort adds the printer's own
''' command strings unchanged, EndDocPort sends the job as it is (no driver in between) and
''' ClosePort lets the port go. The printer is a queue of the system's spooler (CUPS, sent with
''' `lp -o raw`), or, when its name is a path (a device or a file), the bytes are written there.
''' The methods give 1 when done and 0 when not (LastError says why).
''' </summary>
Public Class CLE__PORT
  Public strPrinter As String = ""
  Public strDocName As String = ""
  Public LastError As String = ""
  Private oBuffer As MemoryStream = Nothing
  Private ReadOnly oEnc As Encoding = Encoding.GetEncoding(28591)

  Public Overridable Function OpenPort(ByVal strPrinterName As String) As Integer
    strPrinter = NTSCStrPort(strPrinterName).Trim
    LastError = ""
    If strPrinter = "" Then LastError = "Stampante non indicata." : Return 0
    Return 1
  End Function

  Public Overridable Function StartDocPort(ByVal strDoc As String, ByVal strOutputFile As Object, ByVal strDataType As Object) As Integer
    If strPrinter = "" Then LastError = "Porta non aperta." : Return 0
    strDocName = NTSCStrPort(strDoc)
    oBuffer = New MemoryStream
    Return 1
  End Function

  Public Overridable Function StartPagePort() As Integer
    Return If(oBuffer Is Nothing, 0, 1)
  End Function

  Public Overridable Function WritePort(ByVal strDati As String) As Integer
    If oBuffer Is Nothing Then LastError = "Documento non iniziato." : Return 0
    Dim b() As Byte = oEnc.GetBytes(NTSCStrPort(strDati))
    oBuffer.Write(b, 0, b.Length)
    Return b.Length
  End Function

  ''' <summary>Sends the job written since StartDocPort to the printer.</summary>
  Public Overridable Function EndDocPort() As Integer
    If oBuffer Is Nothing Then LastError = "Documento non iniziato." : Return 0
    Dim b() As Byte = oBuffer.ToArray
    oBuffer = Nothing
    Try
      If strPrinter.Contains("/") OrElse strPrinter.Contains("\") Then
        Using fs As New FileStream(strPrinter, FileMode.Append, FileAccess.Write)
          fs.Write(b, 0, b.Length)
        End Using
        Return 1
      End If
      Dim psi As New ProcessStartInfo("lp", "-d """ & strPrinter & """ -o raw -t """ & strDocName.Replace("""", "'") & """")
      psi.UseShellExecute = False
      psi.RedirectStandardInput = True
      psi.RedirectStandardOutput = True
      psi.RedirectStandardError = True
      Using p As Process = Process.Start(psi)
        p.StandardInput.BaseStream.Write(b, 0, b.Length)
        p.StandardInput.Close()
        Dim strErr As String = p.StandardError.ReadToEnd
        p.WaitForExit()
        If p.ExitCode <> 0 Then LastError = strErr.Trim : Return 0
      End Using
      Return 1
    Catch ex As Exception
      LastError = ex.Message
      Return 0
    End Try
  End Function

  Public Overridable Function ClosePort() As Integer
    oBuffer = Nothing
    strPrinter = ""
    Return 1
  End Function

  Private Shared Function NTSCStrPort(ByVal o As Object) As String
    If o Is Nothing OrElse IsDBNull(o) Then Return ""
    Return o.ToString
  End Function
End Class
