Imports Xunit
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>045: CLE__SPAR (BE__SPAR) on CLD__SPAR: the result grid of a report setup (GrspApri) and its export into the setup's workbook through CLE__EXCE (048).</summary>
Public Class SparTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLE__SPAR
    Dim oCle As New CLE__SPAR
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.oCldSpar.Execute("DELETE FROM parstag WHERE pz_codform = '9451'")
    Return oCle
  End Function

  ''' <summary>Writes setup 9451 exporting to strFile/Foglio1, opens the setups, and the grid of a query of two rows.</summary>
  Private Function ApriGriglia(ByVal oCle As CLE__SPAR, ByVal strFile As String) As DataSet
    oCle.oCldSpar.ExecutePar("INSERT INTO parstag (pz_codform, pz_titstam, pz_xlsfile, pz_xlsfoglio) VALUES ('9451', 'Prova export', @p0, 'Foglio1')", CLE__APP.DBTIPO.DBAZI, strFile)
    Assert.True(oCle.Apri(Ditta, New DataSet))
    oCle.nCurrentCodForm = 9451
    oCle.strGrspSQL = "SELECT 'A1' AS codice, 12 AS quanti UNION ALL SELECT 'B2', 7 ORDER BY 1"
    Dim dsGrsp As New DataSet
    Assert.True(oCle.GrspApri(Ditta, dsGrsp))
    Assert.Equal(2, dsGrsp.Tables("TAB").Rows.Count)
    Return dsGrsp
  End Function

  <Fact>
  Public Sub GrspApri_EsportaLaGrigliaNelFoglio()
    Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath, "spar9451.xlsx")
    Dim oXls As New Excel.Application
    Dim wb As Excel.Workbook = oXls.Workbooks.Add()
    DirectCast(wb.ActiveSheet, Excel.Worksheet).Cells(9, 9).Value = "vecchio"
    wb.SaveAs(strFile)
    oXls.Quit()
    Dim oCle As CLE__SPAR = Entity()
    Try
      ApriGriglia(oCle, strFile)
      oXls.Workbooks.Open(strFile)
      Dim ws As Excel.Worksheet = DirectCast(oXls.Workbooks.Item(1).Worksheets.Item("Foglio1"), Excel.Worksheet)
      Assert.Equal("codice", ws.Cells(1, 1).Value)
      Assert.Equal("quanti", ws.Cells(1, 2).Value)
      Assert.Equal("A1", ws.Cells(2, 1).Value)
      Assert.Equal("7", ws.Cells(3, 2).Value)
      ' What an earlier export left is gone.
      Assert.Null(ws.Cells(9, 9).Value)
      oXls.Quit()
    Finally
      oCle.oCldSpar.Execute("DELETE FROM parstag WHERE pz_codform = '9451'")
      IO.File.Delete(strFile)
    End Try
  End Sub

  <Fact>
  Public Sub GrspApri_FileMancante_LoDiceEApreLaGriglia()
    Dim oCle As CLE__SPAR = Entity()
    Try
      ApriGriglia(oCle, IO.Path.Combine(IO.Path.GetTempPath, "spar9451-manca.xlsx"))
      Assert.Contains(lstMsg, Function(s) s.Contains("spar9451-manca.xlsx") AndAlso s.Contains("non trovato"))
    Finally
      oCle.oCldSpar.Execute("DELETE FROM parstag WHERE pz_codform = '9451'")
    End Try
  End Sub
End Class
