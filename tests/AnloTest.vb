Imports Xunit

''' <summary>195: the lots' analysis data (CLDMGANLO): a lot's values from its quality scheme, and the deletion of unused lots.</summary>
Public Class AnloTest
  Private Function Dati() As CLDMGANLO
    Dim oCld As New CLDMGANLO
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO campqua (codditt, ct_codpqua, ct_ncampo, ct_tipcamp, ct_descamp) VALUES ('DEMO', 9195, 1, 20, 'Grado'), ('DEMO', 9195, 2, 1, 'Nota')")
    oCld.Execute("INSERT INTO compqua (codditt, vt_codpqua, vt_ncampo, vt_item, vt_valore, vt_desval) VALUES ('DEMO', 9195, 1, 1, 'A', 'Alto'), ('DEMO', 9195, 1, 2, 'B', 'Basso')")
    oCld.Execute("INSERT INTO analotti (codditt, alo_codart, alo_lotto, alo_lottox, alo_codpqua) VALUES ('DEMO', 'ZZ195', 1, 'L1', 9195), ('DEMO', 'ZZ195', 2, 'L2', 9195)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLDMGANLO)
    oCld.Execute("DELETE FROM vallotti WHERE codditt = 'DEMO' AND alv_codart = 'ZZ195'")
    oCld.Execute("DELETE FROM analotti WHERE codditt = 'DEMO' AND alo_codart = 'ZZ195'")
    oCld.Execute("DELETE FROM campqua WHERE codditt = 'DEMO' AND ct_codpqua = 9195")
    oCld.Execute("DELETE FROM compqua WHERE codditt = 'DEMO' AND vt_codpqua = 9195")
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'Z' AND mm_numdoc = 9195")
    oCld.Execute("DELETE FROM allole WHERE codditt = 'DEMO' AND ao_progress = 919501")
  End Sub

  <Fact>
  Public Sub ImportaDati_ValoriDelLottoESalvataggio()
    Dim oCld As CLDMGANLO = Dati()
    Assert.True(oCld.ImportaDati(Ditta, "ZZ195", 1, 9195))
    Dim ds As DataSet = Nothing
    Assert.True(oCld.ApriVall(Ditta, "ZZ195", 1, ds))
    Dim dtt As DataTable = ds.Tables("VALLOTTI")
    Assert.Equal(2, dtt.Rows.Count)
    ' A field with choices starts on its first one.
    Assert.Equal("A", dtt.Rows(0)!alv_valcombo.ToString)
    Assert.Equal("Alto", dtt.Rows(0)!alv_desval.ToString)
    dtt.Rows(1)!alv_valtext = "Controllato"
    Assert.True(oCld.SalvaVall(ds))
    Assert.Equal("Controllato", oCld.OpenRecordset("SELECT alv_valtext FROM vallotti WHERE codditt = 'DEMO' AND alv_codart = 'ZZ195' AND alv_lotto = 1 AND alv_ncampo = 2").Rows(0)!alv_valtext.ToString)
    Pulisci(oCld)
  End Sub

  <Fact>
  Public Sub Controlli_LottoESchemaInesistenti()
    Dim oCld As CLDMGANLO = Dati()
    Assert.True(oCld.CheckEsistenzaDati(Ditta, "ZZ195", 1))
    Assert.False(oCld.CheckEsistenzaDati(Ditta, "ZZ195", 3))
    Dim dtt As DataTable = Nothing
    Assert.True(oCld.VerificaCampqua(Ditta, 9196, dtt))
    Assert.Equal(0, dtt.Rows.Count)
    ' A lot numbered past the highest of the article.
    Assert.Equal(3, oCld.ProgressivoLottoPerArticolo(Ditta, "ZZ195"))
    Pulisci(oCld)
  End Sub

  <Fact>
  Public Sub DeleteAnalotti_UnLotto_AllegatiDiAltriArticoliRestano()
    Dim oCld As CLDMGANLO = Dati()
    oCld.Execute("INSERT INTO allole (codditt, ao_progress, ao_tipo, ao_strcod, ao_lotto) VALUES ('DEMO', 919501, 'L', 'ZZ195B', 5)")
    Dim n As Integer = 0
    Assert.True(oCld.DeleteAnalotti(Ditta, "ZZ195", 1, n))
    Assert.Equal(1, n)
    Assert.Equal(1, oCld.OpenRecordset("SELECT ao_progress FROM allole WHERE codditt = 'DEMO' AND ao_progress = 919501").Rows.Count)
    Pulisci(oCld)
  End Sub
End Class
