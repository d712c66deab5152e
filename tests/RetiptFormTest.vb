Imports Xunit

''' <summary>
''' 135: the card types window FRMRETIPT (BNRETIPT) on CLERETIPT (243). Its module is not in the
''' licence, so CLE__APP.CanExecute stops RunChild; the test opens it behind that check, created and
''' Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class RetiptFormTest
  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMRETIPT, host)
  End Function

  <Fact>
  Public Sub TlbSalva_NuovoTipoTessera_InTabrett()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcTipt.Current, DataRowView)
        drv("tb_codrett") = 9135
        drv("tb_desrett") = "Tessera dalla form"
        drv("tb_tipo") = "S"
        drv.EndEdit()
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_desrett FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Tessera dalla form", NTSCStr(dtt.Rows(0)!tb_desrett))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
      End Try
    End Using
  End Sub
End Class
