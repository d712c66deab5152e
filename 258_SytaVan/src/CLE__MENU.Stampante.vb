Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>
  ''' The properties of the printer the reports use (the default one of the system), one per line,
  ''' as the settings registry program (063) shows them.
  ''' </summary>
  Public Overridable Function ShowPrinterProperties() As String
    Try
      Dim ps As New System.Drawing.Printing.PrinterSettings
      If Not ps.IsValid Then Return "Nessuna stampante disponibile."
      Return "Stampante: " & ps.PrinterName & vbCrLf & _
             "Predefinita: " & If(ps.IsDefaultPrinter, "sì", "no") & vbCrLf & _
             "Colori: " & If(ps.SupportsColor, "sì", "no") & vbCrLf & _
             "Fronte/retro: " & If(ps.CanDuplex, "sì", "no") & vbCrLf & _
             "Copie massime: " & ps.MaximumCopies & vbCrLf & _
             "Formato carta: " & ps.DefaultPageSettings.PaperSize.PaperName
    Catch ex As Exception
      Return "Nessuna stampante disponibile (" & ex.Message & ")."
    End Try
  End Function
End Class
