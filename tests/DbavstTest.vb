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

  ''' <summary>A receipt line of 40 made in house: 120 of processing and 80 of material out to it give a value of 200 and a unit price of 5.</summary>
  <Fact>
  Public Sub ValorizzaCaricoProduzione_NonTerzista_PrezzoConIMateriali()
    Dim oCld As New CLDDBAVST
    oCld.Init(NuovaApp())
    Dim Sql = Sub(s As String) oCld.ExecutePar(s, CLE__APP.DBTIPO.DBAZI, Ditta, 2091, "Z", 9204, 92031, 92032, 92033)
    Dim Pulisci = Sub()
                    Sql("DELETE FROM mmtrans WHERE codditt = @p0 AND mm_anno = @p1 AND mm_numdoc = @p3")
                    Sql("DELETE FROM mmlavce WHERE codditt = @p0 AND instid = @p4")
                  End Sub
    Pulisci()
    Try
      Sql("INSERT INTO mmtrans (codditt, instid, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_quant, mm_perqta, mm_valore, mm_valorev) VALUES (@p0, @p5, 'T', @p1, @p2, @p3, 1, 40, 1, 0, 0)")
      Sql("INSERT INTO mmtrans (codditt, instid, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_prriga, mm_quant, mm_perqta, mm_valore, mm_valorev) VALUES (@p0, @p6, 'U', @p1, @p2, @p3, 2, 1, 8, 1, 80, 0)")
      Sql("INSERT INTO mmlavce (codditt, instid, lce_riga, lce_valore, lce_valmo, lce_valorev) VALUES (@p0, @p4, 1, 100, 20, 0)")
      Dim strErr As String = ""
      Assert.True(oCld.ValorizzaCaricoProduzione(2091, "Z", 9204, 1, " ", Ditta, False, False, 0, 92031, 0, 92032, 92033, strErr))
      Dim dtr As DataRow = oCld.OpenRecordsetPar("SELECT mm_valore, mm_prezzo FROM mmtrans WHERE codditt = @p0 AND mm_tipork = 'T' AND mm_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, 9204).Rows(0)
      Assert.Equal(200D, NTSCDec(dtr!mm_valore))
      Assert.Equal(5D, NTSCDec(dtr!mm_prezzo))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
