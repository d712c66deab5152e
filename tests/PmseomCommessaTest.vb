Imports Xunit

''' <summary>
''' FRMPMSEOM, the selection dialog of FRMPMAVUT (102, behind its licence check as PmavutFormTest
''' opens it): the job typed and left shows its description; an unknown job is refused.
''' </summary>
Public Class PmseomCommessaTest
  Private Const Comm As Integer = 917611

  <Fact>
  Public Sub Commessa_Lasciata_DescrizioneOppureRifiutata()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.ExecutePar("DELETE FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    oCld.ExecutePar("INSERT INTO commess (codditt, co_comme, co_descr1, co_conto, co_codcena) VALUES (@p0, @p1, 'Commessa selezione', 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
    Dim host As Form = Nothing
    Dim strDescr As String = Nothing, strIgnota As String = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name <> "FRMPMSEOM" OrElse Not f.Visible Then Continue For
                               tmr.Stop()
                               Dim d As Object = f
                               For Each strCod As String In {Comm.ToString, "917699"}
                                 d.edComme.Focus()
                                 d.edComme.Text = strCod
                                 d.edCodcope.Focus()
                                 Application.DoEvents()
                                 If strDescr Is Nothing Then strDescr = CStr(d.lbXxComme.Text) Else strIgnota = CStr(d.lbXxComme.Text)
                               Next
                               f.Close()
                               Exit For
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        Assert.Equal("Commessa selezione", strDescr)
        Assert.Equal("", strIgnota)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Commessa inesistente"))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM commess WHERE codditt = @p0 AND co_comme = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Comm)
      End Try
    End Using
  End Sub
End Class
