Imports Xunit

''' <summary>199: the article classes' data (CLDMGCLAS): the deletion of a class takes its deeper classes with it.</summary>
Public Class MgclasTest
  Private Sub Pulisci(ByVal oCld As CLDMGCLAS)
    For n As Integer = 3 To 5
      oCld.Execute("DELETE FROM artclas" & n & " WHERE codditt = 'DEMO' AND acl_codcla1 = 'ZZ199'")
    Next
  End Sub

  <Fact>
  Public Sub CancellaLivelliSotto_Livello2_LasciaLeClassiDeiFratelli()
    Dim oCld As New CLDMGCLAS
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Try
      ' Top class ZZ199 with the level-2 classes A and B, each with one class on levels 3, 4 and 5.
      For Each strCla2 As String In {"A", "B"}
        oCld.ExecutePar("INSERT INTO artclas3 (codditt, acl_codcla1, acl_codcla2, acl_codcla3) VALUES ('DEMO', 'ZZ199', @p0, 'C')", CLE__APP.DBTIPO.DBAZI, strCla2)
        oCld.ExecutePar("INSERT INTO artclas4 (codditt, acl_codcla1, acl_codcla2, acl_codcla3, acl_codcla4) VALUES ('DEMO', 'ZZ199', @p0, 'C', 'D')", CLE__APP.DBTIPO.DBAZI, strCla2)
        oCld.ExecutePar("INSERT INTO artclas5 (codditt, acl_codcla1, acl_codcla2, acl_codcla3, acl_codcla4, acl_codcla5) VALUES ('DEMO', 'ZZ199', @p0, 'C', 'D', 'E')", CLE__APP.DBTIPO.DBAZI, strCla2)
      Next
      Dim dtt As New DataTable
      dtt.Columns.Add("codditt") : dtt.Columns.Add("acl_codcla1") : dtt.Columns.Add("acl_codcla")
      dtt.Rows.Add("DEMO", "ZZ199", "A")
      dtt.AcceptChanges()
      Assert.True(oCld.CancellaLivelliSotto(2, dtt.Rows(0)))
      For n As Integer = 3 To 5
        Dim dttRest As DataTable = oCld.OpenRecordset("SELECT acl_codcla2 FROM artclas" & n & " WHERE codditt = 'DEMO' AND acl_codcla1 = 'ZZ199'")
        Assert.Equal(1, dttRest.Rows.Count)
        Assert.Equal("B", dttRest.Rows(0)!acl_codcla2.ToString)
      Next
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
