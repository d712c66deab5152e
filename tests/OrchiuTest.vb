Imports Xunit

''' <summary>169: the closing of orders and picking notes (CLDORCHIU).</summary>
Public Class OrchiuTest
  ''' <summary>A picking note row worth 100, 40 of it still reserved, closed: the reserved value is zeroed, the row's value stays.</summary>
  <Fact>
  Public Sub TransazionePRB_NotaChiusa_AzzeraIlValorePrenotato()
    Dim oCld As New CLDORCHIU
    oCld.Init(NuovaApp())
    Const strRiga As String = " FROM movprb WHERE codditt = @p0 AND mm_tipork = 'W' AND mm_anno = 2026 AND mm_serie = 'Z' AND mm_numdoc = 9169"
    oCld.ExecutePar("DELETE" & strRiga, CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'ZZ169'", CLE__APP.DBTIPO.DBAZI, Ditta)
    Try
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_gescomm, ar_geslotti) VALUES (@p0, 'ZZ169', 'Articolo 169', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_magaz, mm_fase, mm_commeca, mm_lotto, mm_ubicaz," &
                      " mm_quant, mm_nprquaeva, mm_valore, mm_nprvalore, mm_nprflevas) VALUES (@p0, 'W', 2026, 'Z', 9169, 1, 'ZZ169', 1, 0, 0, 0, ' ', 10, 6, 100, 40, 'C')",
                      CLE__APP.DBTIPO.DBAZI, Ditta)
      Dim dttTest As New DataTable
      For Each strCol As String In New String() {"td_tipork", "td_anno", "td_serie", "td_numord"}
        dttTest.Columns.Add(strCol)
      Next
      dttTest.Rows.Add("W", 2026, "Z", 9169)
      Dim dttMov As DataTable = Nothing
      Assert.True(oCld.SelezionaDatiMovPRB(Ditta, dttMov, dttTest, 0))
      Assert.True(oCld.TransazionePRB(Ditta, dttTest, 0, dttMov))
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mm_nprflevas, mm_valore, mm_nprvalore" & strRiga, CLE__APP.DBTIPO.DBAZI, Ditta)
      Assert.Equal("S", NTSCStr(dtt.Rows(0)!mm_nprflevas))
      Assert.Equal(100D, NTSCDec(dtt.Rows(0)!mm_valore))
      Assert.Equal(0D, NTSCDec(dtt.Rows(0)!mm_nprvalore))
    Finally
      oCld.ExecutePar("DELETE" & strRiga, CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'ZZ169'", CLE__APP.DBTIPO.DBAZI, Ditta)
    End Try
  End Sub
End Class
