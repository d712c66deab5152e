Imports System.IO
Imports Xunit

''' <summary>
''' 196: the gift card movements window FRMREMOVG (BNREMOVG) on CLEREMOVG (143). Its module is not
''' in the licence, so CLE__APP.CanExecute stops RunChild; the test opens it behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class RemovgFormTest
  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMREMOVG, host)
  End Function

  ''' <summary>The barcode read shows the card's movements; Stampa prints them to the print folder.</summary>
  <Fact>
  Public Sub Barcode_MostraIMovimenti_EStampa()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ196GIFT'")
    For Each n As Integer In {919601, 919602}
      oCld.ExecutePar("INSERT INTO movgift (codditt, mg_nummov, mg_barcode, mg_codart, mg_valore, mg_valoreivato, mg_dtinizio, mg_dtscad, mg_dtmov, mg_fltipo) VALUES ('DEMO', " &
                   "@p0, 'ZZ196GIFT', 'GIFT50', @p1, 0, @p2, @p3, @p4, 'C')", CLE__APP.DBTIPO.DBAZI, n, If(n = 919601, 50, -20), Today, Today.AddYears(1), Now)
    Next
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSREMOVG.RPT"), Path.Combine(strRpt, "BSREMOVG.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.edBarcode.Text = "ZZ196GIFT"
        frm.edBarcode_KeyDown(frm.edBarcode, New KeyEventArgs(Keys.Enter))
        Assert.Equal(2, CType(frm.dttMov, DataTable).Rows.Count)
        frm.cmdStampa.PerformClick()
        Dim strTesto As String = File.ReadAllText(Directory.GetFiles(strPrint).Single)
        Assert.Contains("Rows of movgift: 2", strTesto)
        Assert.Contains("ZZ196GIFT | 919602", strTesto)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ196GIFT'")
      End Try
    End Using
  End Sub

  ''' <summary>Enter in the barcode box, as the reader sends it: the box's own KeyDown shows the card's movements, then the window moves on as Tab does.</summary>
  <Fact>
  Public Sub InvioNelBarcode_MostraIMovimentiEPassaOltre()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ196INVIO'")
    oCld.ExecutePar("INSERT INTO movgift (codditt, mg_nummov, mg_barcode, mg_codart, mg_valore, mg_valoreivato, mg_dtinizio, mg_dtscad, mg_dtmov, mg_fltipo) VALUES ('DEMO', 919611, 'ZZ196INVIO', 'GIFT50', 50, 0, " &
                 "@p0, @p1, @p2, 'C')", CLE__APP.DBTIPO.DBAZI, Today, Today.AddYears(1), Now)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim ed As Control = frm.edBarcode
        ed.Select()
        Assert.Same(ed, frm.ActiveControl)
        ed.Text = "ZZ196INVIO"
        PremiTasto(ed, Keys.Enter)
        Assert.NotNull(frm.dttMov)
        Assert.Equal(1, CType(frm.dttMov, DataTable).Rows.Count)
        Assert.NotSame(ed, frm.ActiveControl)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM movgift WHERE codditt = 'DEMO' AND mg_barcode = 'ZZ196INVIO'")
      End Try
    End Using
  End Sub
End Class
