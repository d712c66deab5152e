Imports Xunit

''' <summary>035: CLDRMMONP (BDRMMONP), the picking monitor's data class, loaded from its part as NTSIstanziaDll loads it.</summary>
Public Class RmmonpTest
  Private Const AltraDitta As String = "T035"

  Private Function Dati() As CLD__BASE
    Dim oApp As CLE__APP = NuovaApp()
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oApp.NetDir, "BDRMMONP"), "BDRMMONP.dll"))
    Dim oCld As CLD__BASE = CType(Activator.CreateInstance(asm.GetType("SytaVan.CLDRMMONP", True)), CLD__BASE)
    oCld.Init(oApp)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt IN (@p0, @p1) AND tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'Z' AND tm_numdoc = 93501", CLE__APP.DBTIPO.DBAZI, Ditta, AltraDitta)
    oCld.ExecutePar("DELETE FROM testpic WHERE codditt = @p0 AND tp_idpick = 9035", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  <Fact>
  Public Sub CancellaTabPick_DocumentoUgualeDiAltraDitta_Resta()
    Dim oCld As CLD__BASE = Dati()
    Try
      Pulisci(oCld)
      For Each strDitta As String In New String() {Ditta, AltraDitta}
        oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_vistato, tm_idpick) VALUES (@p0, 'B', 2026, 'Z', 93501, 'S', 9035)",
                        CLE__APP.DBTIPO.DBAZI, strDitta)
      Next
      oCld.ExecutePar("INSERT INTO testpic (codditt, tp_idpick, tp_mxtipork, tp_mxanno, tp_mxserie, tp_mxnumdoc) VALUES (@p0, 9035, 'B', 2026, 'Z', 93501)",
                      CLE__APP.DBTIPO.DBAZI, Ditta)
      Dim dtt As New DataTable
      dtt.Columns.Add("tp_idpick", GetType(Integer))
      Assert.True(CObj(oCld).CancellaTabPick(Ditta, dtt.Rows.Add(9035)))
      Dim dttDoc As DataTable = oCld.OpenRecordsetPar("SELECT codditt, tm_vistato, tm_idpick FROM testmag WHERE codditt IN (@p0, @p1) AND tm_tipork = 'B' " &
                                                     "AND tm_anno = 2026 AND tm_serie = 'Z' AND tm_numdoc = 93501 ORDER BY codditt", CLE__APP.DBTIPO.DBAZI, Ditta, AltraDitta)
      ' DEMO's document is unlinked from the picking; the other company's keeps its link.
      Assert.Equal("N", NTSCStr(dttDoc.Rows(0)!tm_vistato))
      Assert.Equal("S", NTSCStr(dttDoc.Rows(1)!tm_vistato))
      Assert.Equal(9035, NTSCInt(dttDoc.Rows(1)!tm_idpick))
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
