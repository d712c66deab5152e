Imports Xunit

''' <summary>174: the items' variants (CLDMGARTV).</summary>
Public Class MgartvTest
  ''' <summary>The barcode counter at 99999, a barcode asked for an item: none is made and the failure is reported.</summary>
  <Fact>
  Public Sub GeneraBarcode_ContatoreOltre99999_NonRiuscito()
    Dim oCld As New CLDMGARTV
    oCld.Init(NuovaApp())
    Const strDitta As String = "ZZ174"
    Try
      oCld.ExecutePar("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (@p0, 'BC', ' ', 0, 99999)", CLE__APP.DBTIPO.DBAZI, strDitta)
      Assert.False(oCld.GeneraBarcode(strDitta, "ZZ174RL01", "PZ", "", False, Nothing))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT bc_code FROM barcode WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows.Count)
    Finally
      oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
      oCld.ExecutePar("DELETE FROM barcode WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    End Try
  End Sub
End Class
