Imports Xunit

''' <summary>
''' 141/500: the rows of a DDT written to a file by the export layout (BSVEBOLL/Terminale/Export01,
''' pipe-separated, as tlbExport reads it) and read back into a new DDT by the import layout
''' (Import01, as tlbImport reads it); a line of an unknown article goes to the log, a missing file
''' is refused.
''' </summary>
Public Class VebollFileRigheTest
  Private Const Serie As String = "F"
  Private Const Anno As Integer = 2026
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String)
    oCle.oCldBoll.Execute(strSQL)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBFIL1', 'VEBFIL2')")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9532")
  End Sub

  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9532, 22)")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEBFIL1', 'Articolo file 1', 'PZ', 9532, 'N'), ('DEMO', 'VEBFIL2', 'Articolo file 2', 'PZ', 9532, 'N')")
  End Sub

  Private Sub Nuovo()
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
  End Sub

  <Fact>
  Public Sub RigheEsportateEReimportate()
    Prepara()
    Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "veboll_righe_" & Guid.NewGuid.ToString("N") & ".txt")
    Try
      ' The layout as the setting holds it: file, separator ";", decimal ",", a heading line.
      Dim aLayout() As String = ("0||0|" & strFile & "|0|0|0|0|0|0|S|;|,|-1|1|1|0|0|1|0|NOCFG").Split("|"c)
      Nuovo()
      For Each r As Object() In New Object()() {New Object() {"VEBFIL1", 2.5D, 10.25D}, New Object() {"VEBFIL2", 3D, 4D}}
        Assert.True(oCle.AggiungiRigaCorpo(False, CStr(r(0))))
        Dim n As Integer = oCle.dttEC.Rows.Count - 1
        oCle.dttEC.Rows(n)!ec_quant = r(1)
        oCle.dttEC.Rows(n)!ec_prezzo = r(2)
        oCle.dttEC.Rows(n)!ec_codiva = 9532
        Assert.True(oCle.RecordSalva(n, False, Nothing), String.Join(" | ", lstMsg))
      Next
      Dim aExp As Object = aLayout.Clone
      Assert.True(oCle.EsportaRighe(aExp, oCle.dttEC.Select(""), "BSVEBOLL"))
      Dim strLines() As String = IO.File.ReadAllLines(strFile)
      Assert.Equal(3, strLines.Length)
      Assert.StartsWith("VEBFIL1;2,5;10,25;", strLines(1))

      ' A line of an unknown article added: the rest comes back into a new DDT, that line is logged.
      IO.File.AppendAllText(strFile, "VEBNONCE;1;1" & Environment.NewLine)
      Nuovo()
      Assert.Equal(0, oCle.dttEC.Rows.Count)
      Dim aImp As Object = aLayout.Clone
      Assert.True(oCle.ImportaRighe(aImp, "BSVEBOLL"), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal("VEBFIL1", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
      Assert.Equal(2.5D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_quant))
      Assert.Equal(10.25D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_prezzo))
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_quant))
      Assert.Equal(1, oCle.nCountLog)
      Assert.Contains("VEBNONCE", IO.File.ReadAllText(oCle.LogFileName))

      ' A file that isn't there.
      IO.File.Delete(strFile)
      lstMsg.Clear()
      Assert.False(oCle.ImportaRighe(aImp, "BSVEBOLL"))
      Assert.Contains(lstMsg, Function(m) m.Contains("inesistente"))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
    Finally
      If IO.File.Exists(strFile) Then IO.File.Delete(strFile)
      Pulisci()
    End Try
  End Sub
End Class
