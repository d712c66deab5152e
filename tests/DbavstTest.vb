Imports Xunit

''' <summary>203: the production progress data class CLDDBAVST: the lots written onto the lines of a production document.</summary>
Public Class DbavstTest
  ''' <summary>Outgoing line 10 taken from two lots, the lines numbered in steps of 10: the second lot goes to a new line 20.</summary>
  <Fact>
  Public Sub CompilaLotti_RigaSuDueLotti_NuovaRigaAlPassoDelContatore()
    Dim oCld As New CLDDBAVST
    oCld.Init(NuovaApp())
    Dim strDel As String = "DELETE FROM mmtrans WHERE codditt = 'DEMO' AND mm_tipork = 'U' AND mm_anno = 2091 AND mm_numdoc = 9203"
    oCld.Execute(strDel)
    Try
      oCld.Execute("INSERT INTO mmtrans (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_quant, mm_colli) VALUES ('DEMO', 'U', 2091, 'Z', 9203, 10, 5, 1)")
      Dim dsLottoU As New DataSet
      Dim dtt As DataTable = dsLottoU.Tables.Add("TTARTICO")
      dtt.Columns.Add("ar_codvar1", GetType(String))
      dtt.Columns.Add("ar_maxlotto", GetType(Integer))
      dtt.Columns.Add("ar_scomin", GetType(Decimal))
      dtt.Rows.Add("10", 1, 2D)
      dtt.Rows.Add("10", 2, 3D)
      Assert.True(oCld.CompilaLotti(Nothing, dsLottoU, Ditta, 2091, "Z", 9203, 10))
      Dim lst As New List(Of String)
      For Each dtr As DataRow In oCld.OpenRecordset("SELECT mm_riga, mm_quant, mm_lotto FROM mmtrans WHERE codditt = 'DEMO' AND mm_tipork = 'U' AND mm_anno = 2091 AND mm_numdoc = 9203 ORDER BY mm_riga").Rows
        lst.Add(NTSCInt(dtr!mm_riga) & "|" & NTSCDec(dtr!mm_quant) & "|" & NTSCInt(dtr!mm_lotto))
      Next
      Assert.Equal("10|2|1 20|3|2", String.Join(" ", lst))
    Finally
      oCld.Execute(strDel)
    End Try
  End Sub
End Class
