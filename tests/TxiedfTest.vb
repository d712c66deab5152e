Imports System.IO
Imports Xunit

''' <summary>120: the treasury exchange entity (CLETXIEDF on CLE__BASN and CLDTXIEDF): export of the chart of accounts.</summary>
Public Class TxiedfTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLETXIEDF
    Dim oCle As New CLETXIEDF
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.strFileName = Path.Combine(Path.GetTempPath, "sytavan_t120.txt")
    Return oCle
  End Function

  <Fact>
  Public Sub EsportaPDC_ScriveIlContoNelFile()
    Dim oCle As CLETXIEDF = Entity()
    Dim strDel As String = "DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 9120001"
    Dim strDelOpz As String = "DELETE FROM regprop WHERE rp_liv1 = 'BSTXIEDF' AND rp_nomprop = 'DataPDC'"
    oCle.oCldIedf.Execute(strDel)
    oCle.oCldIedf.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_descr2, an_abi, an_cab) VALUES ('DEMO', 9120001, 'C', 'Cliente città', '', 0, 0)")
    Try
      Dim ds As New DataSet
      Dim dData As Date = Nothing
      Assert.True(oCle.EsportaPDC(ds, "DEMO", True, False, dData))
      Dim strRiga As String = Array.Find(File.ReadAllLines(oCle.strFileName), Function(s) s.Substring(10, 9) = "009120001")
      Assert.NotNull(strRiga)
      Assert.Equal("DEMO      009120001       CCliente citta'", strRiga.Substring(0, 41))
      ' The export date is kept for the next partial export.
      Assert.Equal(1, oCle.oCldIedf.OpenRecordset(strDelOpz.Replace("DELETE", "SELECT *"), CLE__APP.DBTIPO.DBPRC).Rows.Count)
    Finally
      oCle.oCldIedf.Execute(strDel)
      oCle.oCldIedf.Execute(strDelOpz, CLE__APP.DBTIPO.DBPRC)
      File.Delete(oCle.strFileName)
    End Try
  End Sub

  <Fact>
  Public Sub EsportaPDC_NessunContoAnnulla()
    Dim oCle As CLETXIEDF = Entity()
    Dim ds As New DataSet
    Assert.False(oCle.EsportaPDC(ds, "DEMO", False, True, New Date(2999, 1, 1)))
    Assert.Contains(lstMsg, Function(s) s.Contains("non è stato rilevato alcun conto"))
    Assert.False(File.Exists(oCle.strFileName))
  End Sub
  <Fact>
  Public Sub EsisteBudget_PerCentroEdEsercizio()
    Dim oCle As CLETXIEDF = Entity()
    Dim strDel As String = "DELETE FROM cabudget WHERE codditt = 'DEMO' AND bu_codcena = 91201"
    oCle.oCldIedf.Execute(strDel)
    oCle.oCldIedf.Execute("INSERT INTO cabudget (codditt, bu_tipork, bu_codcena, bu_escomp) VALUES ('DEMO', 'E', 91201, 2026)")
    Try
      Assert.True(oCle.oCldIedf.EsisteBudget("DEMO", "E", 1, 91201, " ", 0, " ", 2026, True))
      Assert.False(oCle.oCldIedf.EsisteBudget("DEMO", "E", 1, 91201, " ", 0, " ", 2025, True))
      Assert.True(oCle.oCldIedf.EsisteBudget("DEMO", "E", 1, 91201, " ", 0, " ", 0, False))
    Finally
      oCle.oCldIedf.Execute(strDel)
    End Try
  End Sub

  ''' <summary>A withholding's fee type that is not in the table is refused: the message, and the code goes back to 0.</summary>
  <Fact>
  Public Sub Ritenuta_CausaleCompensoInesistente_TornaAZero()
    Dim oCle As CLETXIEDF = Entity()
    Dim dtt As New DataTable("RITENUT")
    For Each strCol As String In {"codditt", "xx_codtpco", "rt_7cdtri", "xx_7cdtri"}
      dtt.Columns.Add(strCol, GetType(String))
    Next
    dtt.Columns.Add("rt_codtpco", GetType(Integer))
    dtt.Columns.Add("rt_7annoc", GetType(Integer))
    Assert.True(oCle.SetDataTableRITENUT("DEMO", False, dtt))
    Dim dtr As DataRow = dtt.Rows.Add("DEMO", "", "", "", 0, 2026)
    dtr!rt_codtpco = 91209
    Assert.Contains(lstMsg, Function(s) s.Contains("Causale compenso 91209 inesistente"))
    Assert.Equal(0, CInt(dtr!rt_codtpco))
  End Sub
End Class
