Imports Xunit

''' <summary>
''' 141: the sales documents window FRMVEBOLL, opened behind the purchase check as RunChild does next: its pages and
''' its list of document types.
''' </summary>
Public Class VebollSchedeTest
  ''' <summary>
  ''' Without the contracts' module (not in the licence) the window hides its page "6 - Contratti": the tab strip shows it
  ''' not, and the pages keep their places.
  ''' </summary>
  <Fact>
  Public Sub Apertura_SenzaModuloContratti_PaginaNascosta()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
      Try
        Dim tc As DevExpress.XtraTab.XtraTabControl = frm.tsBoll
        Dim tp As TabPage = frm.tpContratti
        Assert.Same(tp, tc.TabPages(5))
        Assert.False(DirectCast(tp, DevExpress.XtraTab.XtraTabPage).Visible)
        Assert.DoesNotContain(tp, DirectCast(tc, TabControl).TabPages.Cast(Of TabPage))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
