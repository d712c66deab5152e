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

  ''' <summary>
  ''' The list of document types opened from the keyboard (F4) shows every type, the first ones (invoice, DDT) too: a click
  ''' on "DDT emesso" picks it, and Nuovo makes a DDT.
  ''' </summary>
  <Fact>
  Public Sub TipoDocumento_ListaAperta_SceltoIlDdtNuovoDdt()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
      Try
        frm.cbTipoDoc.SelectedValue = "A"
        frm.edAnnoDoc.Text = "2026"
        frm.edSerieDoc.Text = "SK"
        frm.edNumDoc.Text = "0"
        Dim cb As Control = frm.cbTipoDoc
        cb.Focus()
        Application.DoEvents()
        PremiTasto(cb, Keys.F4)
        ' The list the drop-down shows (where the user's eye finds the item to click).
        Dim lb As ListBox = GetType(DevExpress.XtraEditors.ComboBoxEdit).GetField("list", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cb)
        Dim nDdt As Integer = lb.Items.Cast(Of Object).ToList.FindIndex(Function(o) lb.GetItemText(o) = "DDT emesso")
        Dim rc As Rectangle = lb.GetItemRectangle(nDdt)
        Clicca(lb, rc.Left + 5, rc.Top + rc.Height \ 2)
        Assert.Equal("B", CStr(frm.cbTipoDoc.SelectedValue))
        frm.tlbNuovo.PerformClick()
        Assert.Equal("B", CLN__STD.NTSCStr(frm.oCleBoll.dttET.Rows(0)!et_tipork))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
