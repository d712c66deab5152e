Imports Xunit

''' <summary>320: the load units from received documents (CLERMSTUC), called as the goods receipt entity (235 CLERMRICM.GeneraUdC) calls it.</summary>
Public Class RmstucTest
  Private lstMsg As New List(Of String)

  ''' <summary>The filter row of GeneraUdC for delivery note (M) 2091/Z/nNum.</summary>
  Private Function Filtro(ByVal nNum As Integer) As DataRow
    Dim dtb As New DataTable
    For Each s As String In New String() {"xx_anno", "xx_daconto", "xx_aconto", "xx_dadata", "xx_adata", "xx_serie", "xx_soloserie", "xx_danumdoc", "xx_anumdoc", "xx_davett", "xx_avett", "xx_tipo"}
      dtb.Columns.Add(s)
    Next
    dtb.Rows.Add(2091, 0, 999999999, New Date(1900, 1, 1), New Date(2099, 12, 31), "Z", "S", nNum, nNum, 0, 999999999, "D")
    Return dtb.Rows(0)
  End Function

  <Fact>
  Public Sub InserDati_UnaUdCPerDocumento()
    Dim oCle As New CLERMSTUC
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim c As CLD__BASE = oCle.ocldBase
    Dim strPulisci() As String = {"DELETE FROM tpallet WHERE tp_idpall IN (SELECT mp_idpall FROM mpallet WHERE mp_mxanno = 2091 AND mp_mxserie = 'Z')",
                                  "DELETE FROM mpallet WHERE mp_mxanno = 2091 AND mp_mxserie = 'Z'", "DELETE FROM movmag WHERE mm_anno = 2091 AND mm_serie = 'Z'",
                                  "DELETE FROM testmag WHERE tm_anno = 2091 AND tm_serie = 'Z'"}
    ' The units' counter goes back as it was.
    Dim strNuma As String = " FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'UC' AND tb_numserie = '' AND tb_numcodl = 0"
    Dim dttNuma As DataTable = c.OpenRecordset("SELECT tb_numprog" & strNuma)
    Try
      For Each s As String In strPulisci : c.Execute(s) : Next
      c.Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc) VALUES ('DEMO', 'M', 2091, 'Z', 320, 4001, '2091-05-02')")
      c.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_unmis, mm_quant, mm_colli) VALUES" &
                " ('DEMO', 'M', 2091, 'Z', 320, 1, 'ART320A', 'NR', 12, 2), ('DEMO', 'M', 2091, 'Z', 320, 2, 'ART320B', 'KG', 3.5, 1)")
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.PrepararaDati(Ditta, Filtro(320), dtt))
      Dim strMess As String = "", strDup As String = ""
      Assert.True(oCle.InserDati(Ditta, Filtro(320), dtt, strMess, strDup))
      Dim dttUdc As DataTable = c.OpenRecordset("SELECT mp_idpall, mp_codart, mp_quant, mp_mxriga FROM mpallet WHERE mp_mxanno = 2091 AND mp_mxserie = 'Z' ORDER BY mp_riga")
      Assert.Equal(2, dttUdc.Rows.Count)
      Assert.Equal(dttUdc.Rows(0)!mp_idpall.ToString, dttUdc.Rows(1)!mp_idpall.ToString)
      Assert.StartsWith("8", dttUdc.Rows(0)!mp_idpall.ToString)
      Assert.Equal(3.5D, CLN__STD.NTSCDec(dttUdc.Rows(1)!mp_quant))
      Assert.Equal(1, c.OpenRecordsetPar("SELECT tp_idpall FROM tpallet WHERE tp_idpall = @p0 AND tp_tipo = 'V'", CLE__APP.DBTIPO.DBAZI, dttUdc.Rows(0)!mp_idpall.ToString).Rows.Count)
      ' Done again, the document keeps its unit and is reported.
      Assert.True(oCle.InserDati(Ditta, Filtro(320), dtt, strMess, strDup))
      Assert.Equal("M/2091/Z/320", strDup)
      Assert.Equal(2, c.OpenRecordset("SELECT mp_idpall FROM mpallet WHERE mp_mxanno = 2091 AND mp_mxserie = 'Z'").Rows.Count)
      ' A document that doesn't exist gives nothing to do.
      Assert.False(oCle.PrepararaDati(Ditta, Filtro(321), dtt))
      Assert.Contains(lstMsg, Function(s) s.Contains("Nessun documento"))
    Finally
      For Each s As String In strPulisci : c.Execute(s) : Next
      If dttNuma.Rows.Count = 0 Then c.Execute("DELETE" & strNuma) Else c.ExecutePar("UPDATE tabnuma SET tb_numprog = @p0" & strNuma.Substring(" FROM tabnuma".Length), CLE__APP.DBTIPO.DBAZI, CLN__STD.NTSCInt(dttNuma.Rows(0)(0)))
    End Try
  End Sub
End Class
