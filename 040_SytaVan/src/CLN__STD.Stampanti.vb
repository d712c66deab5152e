Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' True when a printer of that name is installed (compared without case); otherwise it throws,
  ''' so that callers (CLE__SEND, 044, before printing a fax) report the missing printer.
  ''' </summary>
  Public Shared Function PrinterExist(ByVal strNomeStampante As String) As Boolean
    For Each strNome As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
      If String.Equals(strNome, strNomeStampante, StringComparison.OrdinalIgnoreCase) Then Return True
    Next
    Throw New Exception("Printer '" & strNomeStampante & "' is not installed.")
  End Function
End Class
