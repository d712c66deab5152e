Option Strict Off
Option Explicit On

Partial Public Class CLEMGDOCU
  Public dttPeac As DataTable = New DataTable

  ''' <summary>
  ''' Reads the company's sales and purchase settings (tabpeve, tabpeac) into dttPeve / dttPeac (and the private
  ''' customers' account, lConclpriv): InitExt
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
      ' The account of the private customers, whose personal data the document keeps in its head (et_an*).
      If dttPeve.Rows.Count > 0 Then lConclpriv = NTSCInt(dttPeve.Rows(0)!tb_conclpriv)
      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function
End Class
