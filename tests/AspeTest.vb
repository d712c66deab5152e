Imports Xunit

''' <summary>108: the goods' appearance codes (CLEVEASPE on CLDVEASPE, part 283).</summary>
Public Class AspeTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef ds As DataSet) As CLEVEASPE
    Dim oCle As New CLEVEASPE
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABASPE", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.oCldAspe.Execute("DELETE FROM tabaspe WHERE codditt = 'DEMO' AND tb_codaspe IN (9101, 9102)")
    Assert.True(oCle.Apri(Ditta, ds))
    Return oCle
  End Function

  <Fact>
  Public Sub Salva_EDuplica()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEVEASPE = Entity(ds)
    Dim dtr As DataRow = ds.Tables("TABASPE").NewRow
    dtr!tb_codaspe = 9101
    dtr!tb_desaspe = "Scatola di prova"
    ds.Tables("TABASPE").Rows.Add(dtr)
    Assert.True(oCle.Salva(False))
    Assert.False(oCle.CheckCod("9101"))
    Assert.True(oCle.Duplica("9102", "9101"))
    Dim dtt As DataTable = oCle.oCldAspe.OpenRecordset("SELECT tb_desaspe FROM tabaspe WHERE codditt = 'DEMO' AND tb_codaspe = 9102")
    Assert.Equal("Scatola di prova", dtt.Rows(0)!tb_desaspe.ToString)
    oCle.oCldAspe.Execute("DELETE FROM tabaspe WHERE codditt = 'DEMO' AND tb_codaspe IN (9101, 9102)")
  End Sub

  <Fact>
  Public Sub Salva_RifiutaCodiceZeroEDescrizioneVuota()
    Dim ds As DataSet = Nothing
    Dim oCle As CLEVEASPE = Entity(ds)
    Dim dtr As DataRow = ds.Tables("TABASPE").NewRow
    ds.Tables("TABASPE").Rows.Add(dtr)
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("compreso tra 1 e 9999"))
    dtr!tb_codaspe = 9101
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("Descrizione Aspetto dei beni obbligatoria"))
    Assert.False(oCle.CheckCod("0"))
    Assert.Equal(0, oCle.oCldAspe.OpenRecordset("SELECT * FROM tabaspe WHERE codditt = 'DEMO' AND tb_codaspe = 9101").Rows.Count)
  End Sub
End Class
