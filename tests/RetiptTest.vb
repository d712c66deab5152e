Imports Xunit

''' <summary>
''' 243: the card types (CLERETIPT on CLERECORE of 373 and CLDRETIPT of 205), as FRMRETIPT drives
''' it: Init on TABRETT, Apri, new row, Salva; the promotion links through ApriPromo.
''' </summary>
Public Class RetiptTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLERETIPT
    Dim oCle As New CLERETIPT
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABRETT", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.bModGPE = True
    oCle.bModCCC = True
    Pulisci(oCle.oCldTipt)
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLDRETIPT)
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett IN (9243, 9244)")
    oCld.Execute("DELETE FROM relinkpt WHERE codditt = 'DEMO' AND rel_codrett IN (9243, 9244)")
    oCld.Execute("DELETE FROM tabrepr WHERE codditt = 'DEMO' AND tb_codrepr = 9243")
  End Sub

  Private Function NuovoTipo(ByVal ds As DataSet, ByVal lCod As Integer, ByVal strTipo As String) As DataRow
    Dim dtr As DataRow = ds.Tables("TABRETT").NewRow
    dtr!tb_codrett = lCod
    dtr!tb_desrett = "Tipo tessera " & lCod
    dtr!tb_tipo = strTipo
    dtr!tb_prepagata = "N"
    ds.Tables("TABRETT").Rows.Add(dtr)
    Return dtr
  End Function

  <Fact>
  Public Sub Salva_NuovoTipoTessera_InTabella()
    Dim oCle As CLERETIPT = Entity()
    Try
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, ds))
      NuovoTipo(ds, 9243, "S")
      Assert.True(oCle.Salva(False))
      Dim dtt As DataTable = oCle.oCldTipt.OpenRecordset("SELECT tb_desrett, tb_sologpv, tb_dtscad FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9243")
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("Tipo tessera 9243", dtt.Rows(0)!tb_desrett.ToString)
      ' Both modules: the type serves cards and contracts (E), and it expires on 31/12/2099.
      Assert.Equal("E", dtt.Rows(0)!tb_sologpv.ToString)
      Assert.Equal(New Date(2099, 12, 31), CDate(dtt.Rows(0)!tb_dtscad).Date)
    Finally
      Pulisci(oCle.oCldTipt)
    End Try
  End Sub

  <Fact>
  Public Sub Salva_DueNoCard_Rifiutato()
    Dim oCle As CLERETIPT = Entity()
    Try
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, ds))
      NuovoTipo(ds, 9243, "N")
      NuovoTipo(ds, 9244, "N")
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("solo una tessera di tipo NO CARD"))
      Assert.Equal(0, oCle.oCldTipt.OpenRecordset("SELECT tb_codrett FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett IN (9243, 9244)").Rows.Count)
    Finally
      Pulisci(oCle.oCldTipt)
    End Try
  End Sub

  ''' <summary>A prepaid Card type turned to No Card is refused: the type stays Card.</summary>
  <Fact>
  Public Sub TipoNoCard_SuPrepagata_Rifiutato()
    Dim oCle As CLERETIPT = Entity()
    Dim ds As New DataSet
    Assert.True(oCle.Apri(Ditta, ds))
    Dim dtr As DataRow = NuovoTipo(ds, 9243, "C")
    dtr!tb_prepagata = "S"
    dtr!tb_tipo = "N"
    Assert.Contains(lstMsg, Function(s) s.Contains("non possono essere 'Prepagate'"))
    Assert.Equal("C", NTSCStr(dtr!tb_tipo))
  End Sub

  ''' <summary>CLERECORE.CompatibilitaTipoTesseraPromozioni: an agents' commission is refused on a card type.</summary>
  <Fact>
  Public Sub ApriPromo_ProvvigioneAgenteSuTessera_Rifiutata()
    Dim oCle As CLERETIPT = Entity()
    Try
      oCle.oCldTipt.Execute("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_tipo, tb_prepagata, tb_sologpv) VALUES ('DEMO', 9244, 'Solo tessera', 'S', 'N', 'S')")
      oCle.oCldTipt.Execute("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr) VALUES ('DEMO', 9243, 'Provvigione agenti', 'W')")
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, ds))
      Dim dsPromo As New DataSet
      Assert.True(oCle.ApriPromo(9244, dsPromo))
      Dim dtr As DataRow = dsPromo.Tables("RELINKPT").NewRow
      dsPromo.Tables("RELINKPT").Rows.Add(dtr)
      dtr!rel_codrepr = 9243
      Assert.Contains(lstMsg, Function(s) s.Contains("non è supportata dalla Tipologia"))
      Assert.Equal(0, NTSCInt(dtr!rel_codrepr))
    Finally
      Pulisci(oCle.oCldTipt)
    End Try
  End Sub
End Class
