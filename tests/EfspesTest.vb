Imports Xunit

''' <summary>256: the communication of invoice data entity (CLEEFSPES on CLE__BASE and CLDEFSPES, mailing through CLE__SEND).</summary>
Public Class EfspesTest
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLEEFSPES
    Dim oCle As New CLEEFSPES
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    Assert.NotNull(oCle.oCleSend)
    ' The form hands its company to the entity after Init.
    oCle.strDittaCorrente = Ditta
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  <Fact>
  Public Sub DuplicaElaborazione_CopiaTestataERighe()
    Dim oCle As CLEEFSPES = Entity()
    Dim strPulisci As String = " WHERE codditt = 'DEMO' AND (spt_descriz LIKE 'T256%')"
    oCle.oCldSpes.Execute("DELETE FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab IN (SELECT spt_idelab FROM sptestate" & strPulisci & ")")
    oCle.oCldSpes.Execute("DELETE FROM sptestate" & strPulisci)
    oCle.oCldSpes.Execute("INSERT INTO sptestate (codditt, spt_idelab, spt_descriz, spt_tipocom, spt_protcom, spt_protdoc, spt_anno) VALUES ('DEMO', 92561, 'T256 originale', 'O', ' ', '0', 2025)")
    oCle.oCldSpes.Execute("INSERT INTO sprighe (codditt, sp_idelab, sp_progr) VALUES ('DEMO', 92561, 1)")
    Try
      oCle.lDuplIdelabOu = 92561
      oCle.strDuplDescriz = "T256 copia"
      oCle.strDuplTipocom = "S"
      oCle.strDuplProtcom = "P1"
      oCle.lDuplProtdoc = 3
      Assert.True(oCle.DuplicaElaborazione())
      Assert.NotEqual(0, oCle.lApspIdelab)
      Dim strDescr As String = ""
      Assert.True(oCle.CheckEsistenzaDati(oCle.lApspIdelab, strDescr))
      Assert.Equal("T256 copia", strDescr)
      Assert.Equal(1, oCle.oCldSpes.OpenRecordsetPar("SELECT sp_progr FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab = @p0", CLE__APP.DBTIPO.DBAZI, oCle.lApspIdelab).Rows.Count)
    Finally
      oCle.oCldSpes.Execute("DELETE FROM sprighe WHERE codditt = 'DEMO' AND sp_idelab IN (SELECT spt_idelab FROM sptestate" & strPulisci & ")")
      oCle.oCldSpes.Execute("DELETE FROM sptestate" & strPulisci)
    End Try
  End Sub

  <Fact>
  Public Sub TestatePreSalva_ContoObbligatorio()
    Dim oCle As CLEEFSPES = Entity()
    Dim dtt As New DataTable("SPTESTATE")
    dtt.Columns.Add("spt_conto", GetType(Integer))
    Dim dtr As DataRow = dtt.NewRow
    dtr!spt_conto = 0
    Assert.False(oCle.TestatePreSalva(dtr))
    Assert.Contains(lstMsg, Function(s) s.Contains("Indicare un numero Conto valido"))
  End Sub
End Class
