Option Strict Off
Option Explicit On

Partial Public Class CLEMGDOCU
  Public dttPeac As DataTable = New DataTable

  ''' <summary>
  ''' Reads the company's sales and purchase settings (tabpeve, tabpeac) into dttPeve / dttPeac: InitExt
  ''' calls it, and the forms again to reload the settings.
  ''' </summary>
  Public Overridable Function LeggePevePeac() As Boolean
    Try
      Dim strDitta As String = If(strDittaCorrente <> "", strDittaCorrente, oApp.Ditta)
      Dim ds As New DataSet
      oCldDocu.LeggiTabellaSemplice(strDitta, "tabpeve", ds)
      oCldDocu.LeggiTabellaSemplice(strDitta, "tabpeac", ds)
      dttPeve = ds.Tables("TABPEVE")
      dttPeac = ds.Tables("TABPEAC")
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function
End Class
