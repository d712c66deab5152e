Imports Xunit

''' <summary>
''' 073: the label print FRMMGETTE, opened behind the licence check as RunChild does next: its list of the labels'
''' origins.
''' </summary>
Public Class EtteOrigineTest
  ''' <summary>The window opens on the first origin of its list, the articles' selection.</summary>
  <Fact>
  Public Sub Apertura_OrigineDati_PrimaDellaLista()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGETTE, host)
      Try
        Assert.Equal("A", CStr(frm.cbOrigine.SelectedValue))
        Assert.Equal("Selezione articoli", CStr(frm.cbOrigine.Text))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
