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

  ''' <summary>The list of document types, opened, shows every type, the first ones (invoice, DDT) too.</summary>
  <Fact>
  Public Sub TipoDocumento_ListaAperta_MostraTuttiITipi()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
      Try
        Dim cb As DevExpress.XtraEditors.ComboBoxEdit = frm.cbTipoDoc
        cb.ShowPopup()
        Application.DoEvents()
        Dim lb As ListBox = GetType(DevExpress.XtraEditors.ComboBoxEdit).GetField("list", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cb)
        Assert.Equal(15, lb.Items.Count)
        Assert.Equal(0, lb.TopIndex)
        Assert.True(lb.ClientSize.Height >= lb.Items.Count * lb.ItemHeight, lb.ClientSize.Height & " < " & lb.Items.Count & " x " & lb.ItemHeight)
        cb.ClosePopup()
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
