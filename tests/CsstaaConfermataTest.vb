Imports Xunit

''' <summary>
''' 072: the service statistics window FRMCSSTAA, opened behind the licence check as RunChild does next: the filter of
''' the activities' confirmation on its page 4.
''' </summary>
Public Class CsstaaConfermataTest
  ''' <summary>The activities' statistic opens on both (confirmed or not): no filter on ap_confermato; "S" picked filters on it.</summary>
  <Fact>
  Public Sub Attivita_ConfermataEntrambe_NessunFiltro()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.opTipoStampa1.Checked = True
        Assert.Equal("E", CStr(frm.cbAp_confermato.SelectedValue))
        Assert.DoesNotContain("ap_confermato", frm.ComponiWhere())
        frm.cbAp_confermato.SelectedValue = "S"
        Assert.Contains("ap_confermato = 'S'", frm.ComponiWhere())
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
