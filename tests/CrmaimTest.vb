Imports Xunit

''' <summary>233: the CRM mass mailings entity (CLECRMAIM on CLE__WORD and CLDCRMAIM of 142), as its form drives it.</summary>
Public Class CrmaimTest
  Private lstMsg As New List(Of String)

  Private Function Entity(ByRef ds As DataSet) As CLECRMAIM
    Dim oApp As CLE__APP = NuovaApp()
    ' The reports' folder as the start gives it (strDir & "\Rpt"): CLE__WORD.Init finds the
    ' images' folder beside it by the backslash.
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False, strTmp, strTmp, strTmp, s("DB_NAME"))
    Dim oCle As New CLECRMAIM
    Assert.True(oCle.Init(oApp, Nothing, False, "", ""))
    oCle.oCleComm = New CLELBMENU
    Assert.True(oCle.oCleComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.oCldMaim.Execute("DELETE FROM tabmaim WHERE codditt = 'DEMO' AND tb_codmaim = 7901")
    ds = New DataSet
    Assert.True(oCle.Apri(Ditta, ds))
    Return oCle
  End Function

  <Fact>
  Public Sub Salva_NuovaAzioneDiMailing_EInTabella()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRMAIM = Entity(ds)
    oCle.Nuovo()
    Dim dtr As DataRow = ds.Tables("TABMAIM").Rows(ds.Tables("TABMAIM").Rows.Count - 1)
    dtr!tb_codmaim = 7901
    dtr!tb_tipoaz = "M"
    dtr!tb_tptesto = "H"
    Assert.True(oCle.Salva(False))
    Assert.False(oCle.RecordIsChanged)
    Dim dtt As DataTable = oCle.oCldMaim.OpenRecordset("SELECT tb_tipoaz, tb_tptesto, tb_opnomitt, tb_caoraprev FROM tabmaim WHERE codditt = 'DEMO' AND tb_codmaim = 7901")
    Assert.Equal("M", dtt.Rows(0)!tb_tipoaz.ToString)
    Assert.Equal("H", dtt.Rows(0)!tb_tptesto.ToString)
    ' The sender defaults to the operator, the planned time of the activities to none.
    Assert.Equal(Operatore, dtt.Rows(0)!tb_opnomitt.ToString)
    Assert.Equal("00,00", dtt.Rows(0)!tb_caoraprev.ToString)
    oCle.oCldMaim.Execute("DELETE FROM tabmaim WHERE codditt = 'DEMO' AND tb_codmaim = 7901")
  End Sub

  <Fact>
  Public Sub Salva_RifiutaHtmlSeNonEmailECodiceZero()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRMAIM = Entity(ds)
    oCle.Nuovo()
    Dim dtr As DataRow = ds.Tables("TABMAIM").Rows(ds.Tables("TABMAIM").Rows.Count - 1)
    ' HTML text is for e-mails only: on a fax action it falls back to plain text.
    dtr!tb_tipoaz = "F"
    dtr!tb_tptesto = "H"
    Assert.Equal("P", dtr!tb_tptesto.ToString)
    Assert.Contains(lstMsg, Function(s) s.Contains("Non è possibile selezionare html per tipo azione non email"))
    dtr!tb_codmaim = 0
    Assert.False(oCle.Salva(False))
    Assert.Contains(lstMsg, Function(s) s.Contains("compreso tra 1 e 999999999"))
    Assert.Equal(0, oCle.oCldMaim.OpenRecordset("SELECT tb_codmaim FROM tabmaim WHERE codditt = 'DEMO' AND tb_codmaim = 0").Rows.Count)
  End Sub

  ''' <summary>A new mailing after one given a lower code by hand takes the highest code plus one, not that row's code plus one.</summary>
  <Fact>
  Public Sub Nuovo_DopoCodiceMinore_CodiceMassimoPiuUno()
    Dim ds As DataSet = Nothing
    Dim oCle As CLECRMAIM = Entity(ds)
    Dim dtt As DataTable = ds.Tables("TABMAIM")
    oCle.Nuovo()
    dtt.Rows(dtt.Rows.Count - 1)!tb_codmaim = 7903
    oCle.Nuovo()
    dtt.Rows(dtt.Rows.Count - 1)!tb_codmaim = 7901
    oCle.Nuovo()
    Assert.Equal(7904, NTSCInt(dtt.Rows(dtt.Rows.Count - 1)!tb_codmaim))
  End Sub
End Class
