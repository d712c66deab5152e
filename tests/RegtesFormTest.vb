Imports Xunit

''' <summary>
''' 188: the loyalty cards window FRMREGTES (BNREGTES) on CLEREGTES (099), which the customer and
''' agent screens open with the account in dPar1. Its module is not in the licence, so the test
''' opens it behind CanExecute, created and Init'ed as RunChild does next.
''' </summary>
Public Class RegtesFormTest
  Private Function Apri(ByVal oPar As CLE__CLDP, ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMREGTES, host, oPar)
  End Function

  <Fact>
  Public Sub Apertura_MostraLeTessereDelConto()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM refites WHERE codditt = 'DEMO' AND ret_conto = 9188")
    oCld.Execute("INSERT INTO refites (codditt, ret_codtes, ret_conto, ret_destes, ret_codrett) VALUES ('DEMO', 9188001, 9188, 'Tessera 188', 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(New CLE__CLDP With {.dPar1 = 9188}, host)
      Try
        Dim dtt As DataTable = CType(frm.dsGtes, DataSet).Tables("REFITES")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Tessera 188", NTSCStr(dtt.Rows(0)!ret_destes).Trim)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM refites WHERE codditt = 'DEMO' AND ret_conto = 9188")
      End Try
    End Using
  End Sub
End Class
