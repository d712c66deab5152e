Imports System.IO
Imports Xunit

''' <summary>046: the activity log viewer (CLE__VLOG on CLD__VLOG, part 287) on what CLD__BASE.ScriviActLog writes.</summary>
Public Class VlogTest
  Private lstMsg As New List(Of String)
  Private strFile As String = ""

  Private Function Entity() As CLE__VLOG
    Dim oCle As New CLE__VLOG
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "CALL_PROCESSSTART" Then strFile = e.Message
                                 End Sub
    Directory.CreateDirectory(oCle.oApp.AscDir)
    oCle.oCldVlog.Execute("DELETE FROM actlog WHERE al_prog = 'ZZ046'")
    oCle.oCldVlog.ScriviActLog(Ditta, "ZZ046", "tabprova", "tabprova", "tb_cod = 1§tb_des = Prova", "M", "D", "Modifica della prova")
    oCle.oCldVlog.ScriviActLog(Ditta, "ZZ046", "tabprova", "tabprova", "", "M", "E", "Evento di prova")
    oCle.nSvloOrigine = 0
    oCle.strSvloSQLQuery = "al_nomprog = 'ZZ046'"
    oCle.strSvloCodditt = Ditta
    oCle.bSvloSelCodditt = True
    Return oCle
  End Function

  <Fact>
  Public Sub Apri_StampaECancellaIlLog()
    Dim oCle As CLE__VLOG = Entity()
    Dim ds As DataSet = Nothing
    Assert.True(oCle.Apri(ds))
    Dim dtt As DataTable = ds.Tables("ACTLOG")
    Assert.Equal(2, dtt.Rows.Count)
    Dim dtrDati As DataRow = dtt.Select("al_tipoogglog = 'D'")(0)
    oCle.StampaSuFile(dtrDati)
    Dim strTesto As String = File.ReadAllText(strFile)
    Assert.Contains("Modifica della prova", strTesto)
    Assert.Contains("modificando i dati sotto riportati", strTesto)
    Assert.Contains("--- TABPROVA:", strTesto)
    Assert.Contains("tb_des = Prova", strTesto)
    Assert.True(oCle.FileCancella())
    Assert.Equal(0, oCle.oCldVlog.OpenRecordset("SELECT * FROM actlog WHERE al_prog = 'ZZ046'").Rows.Count)
  End Sub

  <Fact>
  Public Sub Selezioni_SenzaRigheOEventiNonSelezionabili()
    Dim oCle As CLE__VLOG = Entity()
    Dim ds As DataSet = Nothing
    Assert.True(oCle.Apri(ds))
    ' An event can't be selected.
    Dim dtrEvento As DataRow = ds.Tables("ACTLOG").Select("al_tipoogglog = 'E'")(0)
    dtrEvento!xx_seleziona = "S"
    Assert.Equal("N", dtrEvento!xx_seleziona.ToString)
    ' A report of no rows is refused.
    oCle.ReportFileSel(New DataRow() {})
    Assert.Contains(lstMsg, Function(s) s.Contains("Non sono state selezionate righe"))
    Dim dsSel As DataSet = Nothing
    Assert.True(oCle.CheckSelectionActLog("", "tabprova", Ditta, False, True, "", True, False, False, True, "", "", True, True, dsSel))
    Assert.Equal(1, dsSel.Tables("ACTLOG").Select("al_nomprog = 'ZZ046'").Length)
    Assert.False(oCle.CheckSelectionActLog("ZZ046NESSUNO", "", "", False, False, "", True, True, True, True, "", "", True, True, dsSel))
    oCle.oCldVlog.Execute("DELETE FROM actlog WHERE al_prog = 'ZZ046'")
  End Sub
End Class
