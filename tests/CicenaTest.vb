Imports Xunit

''' <summary>050: the cost centres entity (CLECICENA on CLE__BASN and CLDCICENA of 307), as its form drives it.</summary>
Public Class CicenaTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef ds As DataSet) As CLECICENA
    Dim oCle As New CLECICENA
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABCENA", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.oCldCena.Execute("DELETE FROM tabcena WHERE codditt = 'DEMO' AND tb_codcena IN (7301, 7302)")
    ds = New DataSet
    Assert.True(oCle.Apri(Ditta, ds))
    Return oCle
  End Function

  Private Function NuovoCentro(ByVal dtt As DataTable, ByVal nCod As Integer, ByVal strTipripa As String) As DataRow
    Dim dtr As DataRow = dtt.NewRow
    dtt.Rows.Add(dtr)
    dtr!tb_codcena = nCod
    dtr!tb_descena = "Centro di prova"
    dtr!tb_tipripa = strTipripa
    Return dtr
  End Function

  <Fact>
  Public Sub Salva_NuovoCentro_EInTabella()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECICENA = Entity(ds)
    oCle.oCldCena.Execute("DELETE FROM tabmaca WHERE codditt = 'DEMO' AND tb_codmaca = 7301")
    oCle.oCldCena.Execute("INSERT INTO tabmaca (codditt, tb_codmaca, tb_desmaca) VALUES ('DEMO', 7301, 'Mastro di prova')")
    Dim dtr As DataRow = NuovoCentro(ds.Tables("TABCENA"), 7301, "P")
    dtr!tb_mastroripa = 7301
    Assert.Equal("Mastro di prova", dtr!xx_desmastro.ToString)
    Assert.True(oCle.Salva(False))
    Assert.False(oCle.RecordIsChanged)
    Dim dtt As DataTable = oCle.oCldCena.OpenRecordset("SELECT tb_descena, tb_mastroripa FROM tabcena WHERE codditt = 'DEMO' AND tb_codcena = 7301")
    Assert.Equal("Centro di prova", dtt.Rows(0)!tb_descena.ToString)
    Assert.Equal(7301, CInt(dtt.Rows(0)!tb_mastroripa))
    ' Nothing names the new centre yet: it can be deleted.
    oCle.nCodcena = 7301
    Assert.True(oCle.CodiceCancellabile(""))
    oCle.oCldCena.Execute("DELETE FROM tabcena WHERE codditt = 'DEMO' AND tb_codcena = 7301")
    oCle.oCldCena.Execute("DELETE FROM tabmaca WHERE codditt = 'DEMO' AND tb_codmaca = 7301")
  End Sub

  <Fact>
  Public Sub Salva_RifiutaQuantoIControlliRifiutano()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECICENA = Entity(ds)
    Dim dtt As DataTable = ds.Tables("TABCENA")
    ' Allocation by account value without the account is refused at save.
    NuovoCentro(dtt, 7302, "V")
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("Conto ripart."))
    ' A code already in the table is put back as it was.
    Dim dtr As DataRow = NuovoCentro(dtt, 7303, "")
    dtr!tb_codcena = 7302
    Assert.Equal(7303, CInt(dtr!tb_codcena))
    Assert.Contains(lstMsg, Function(s) s.Contains("Codice già in uso"))
    Assert.Equal(0, oCle.oCldCena.OpenRecordset("SELECT tb_codcena FROM tabcena WHERE codditt = 'DEMO' AND tb_codcena IN (7302, 7303)").Rows.Count)
  End Sub
End Class
