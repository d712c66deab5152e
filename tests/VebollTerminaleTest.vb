Imports Xunit

''' <summary>
''' 141/500: the file a data-collection terminal leaves, read into a new DDT as tlbSelezDaTerm does:
''' the layout (the settings 176 FRMMGTERM writes, read by 475 CLEMGLSAR) through TerminaleLeggiCheck,
''' then TerminaleLeggiImportaFile; a file of two lines (an article code, a barcode) becomes two rows.
''' </summary>
Public Class VebollTerminaleTest
  Private Const Layout As String = "Terminale_T141"
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_liv2 = @p0", Layout)
    Sql("DELETE FROM regdir WHERE rd_liv1 = 'BSVEBOLL' AND rd_liv2 = @p0", Layout)
    Sql("DELETE FROM barcode WHERE codditt = 'DEMO' AND bc_code = '8009990001412'")
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBTER1', 'VEBTER2')")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9542")
  End Sub

  <Fact>
  Public Sub FileDiDueRigheDiventaDueRighe()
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
    Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "terminale_" & Guid.NewGuid.ToString("N") & ".txt")
    Try
      Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9542, 22)")
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEBTER1', 'Articolo terminale 1', 'PZ', 9542, 'N'), ('DEMO', 'VEBTER2', 'Articolo terminale 2', 'PZ', 9542, 'N')")
      Sql("INSERT INTO barcode (codditt, bc_code, bc_codart, bc_fase) VALUES ('DEMO', '8009990001412', 'VEBTER2', 0)")
      ' The layout as FRMMGTERM saves it: a delimited file, the article (code or barcode) in column 1, the quantity in column 2.
      For Each kv As String() In New String()() {New String() {"TermFileName", strFile}, New String() {"TermFileType", "S"}, New String() {"TermFieldSep", ";"},
                                                 New String() {"TermDecimalSep", ","}, New String() {"TermTipoArt", "X"}, New String() {"TermCodartPos", "1"},
                                                 New String() {"TermEsis", "-1"}, New String() {"TermEsisPos", "2"}, New String() {"TermShowLogErr", "-1"}}
        oCle.oCldBoll.SaveSettingBus("BSVEBOLL", Layout, ".", kv(0), kv(1))
      Next
      IO.File.WriteAllLines(strFile, New String() {"VEBTER1;2,5", "8009990001412;3"})
      Assert.True(oCle.NuovoDocumento("DEMO", "B", 2026, "T", 1, ""), String.Join(" | ", lstMsg))
      oCle.strTermKey = Layout
      Assert.True(oCle.TerminaleLeggiCheck("BSVEBOLL"), String.Join(" | ", lstMsg))
      Assert.Equal(strFile, oCle.strTermFileName)
      Assert.True(oCle.bTermShowLogErr)
      Assert.True(oCle.TerminaleLeggiImportaFile(False), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal("VEBTER1", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
      Assert.Equal(2.5D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_quant))
      Assert.Equal("VEBTER2", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_codart))
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_quant))

      ' The terminal left no file: nothing read, the operator is told.
      IO.File.Delete(strFile)
      lstMsg.Clear()
      Assert.False(oCle.TerminaleLeggiImportaFile(False))
      Assert.Contains(lstMsg, Function(m) m.Contains("inesistente"))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
    Finally
      If IO.File.Exists(strFile) Then IO.File.Delete(strFile)
      Pulisci()
    End Try
  End Sub
End Class
