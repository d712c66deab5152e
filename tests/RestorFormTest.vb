Imports Xunit

''' <summary>
''' 121: the purchase history window FRMRESTOR (BNRESTOR) on CLERESTOR (441, data CLDRESTOR 442).
''' Its module is not in the licence, so CLE__APP.CanExecute stops RunChild; the test opens it behind
''' that check, created and Init'ed as RunChild does next, inside a panel of a host window. Its Load
''' reads the shop of this computer's cash point (tabrepc → tabrere), which the test makes.
''' </summary>
Public Class RestorFormTest
  Private Const PC As String = "ZZ121"

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMRESTOR
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE, ByVal strPc As String)
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'C' AND mm_serie = 'R' AND mm_numdoc = 912101")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'C' AND tm_serie = 'R' AND tm_numdoc = 912101")
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0 AND tb_desrepc = 'Cassa 121'", CLE__APP.DBTIPO.DBAZI, strPc)
    oCld.Execute("DELETE FROM tabrere WHERE codditt = 'DEMO' AND tb_codrere = 9121")
  End Sub

  <Fact>
  Public Sub CmdCerca_AcquistiDellArticolo_NellaGriglia()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim strPc As String = Environment.MachineName.ToUpper
    Pulisci(oCld, strPc)
    oCld.Execute("INSERT INTO tabrere (codditt, tb_codrere, tb_codstab, tb_desrere) VALUES ('DEMO', 9121, 0, 'Reparto 121')")
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_codrere, tb_desrepc, tb_nomepc) VALUES ('DEMO', @p0, 9121, 'Cassa 121', @p1)", CLE__APP.DBTIPO.DBAZI, strPc, strPc)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_codstab, tm_codrepc, tm_opnome)" & _
                 " VALUES ('DEMO', 'C', 2026, 'R', 912101, 0, '2026-11-02', 0, @p0, 'admin')", CLE__APP.DBTIPO.DBAZI, strPc)
    oCld.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo)" & _
                 " VALUES ('DEMO', 'C', 2026, 'R', 912101, 1, 'ST121', 'Storico 121', 2, 10)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.edArticolo.Text = "ST121"
        frm.cmdCerca.PerformClick()
        Dim dtt As DataTable = frm.dttPrec
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Storico 121", NTSCStr(dtt.Rows(0)!mm_descr))
        Assert.Equal(2D, NTSCDec(dtt.Rows(0)!mm_quant))
        Assert.Equal("Cassa 121", NTSCStr(dtt.Rows(0)!xx_desrepc))
        Assert.Equal("Reparto 121", NTSCStr(dtt.Rows(0)!xx_desrere))
        Assert.Contains("{movmag.mm_codart} = 'ST121'", CStr(frm.strQueryStampa))
        ' Printed: the layout the code names BSRESTOR.rpt is the part's BSRESTOR.RPT.
        Dim strRpt As String = NuovaApp().RptDir
        IO.Directory.CreateDirectory(strRpt)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSRESTOR.RPT"), IO.Path.Combine(strRpt, "BSRESTOR.RPT"), True)
        Dim dInizio As Date = Now.AddSeconds(-1)
        frm.cmdStampa.PerformClick()
        Dim strStampa As String = IO.Path.Combine(strRpt, "Print")
        Assert.Contains(If(IO.Directory.Exists(strStampa), IO.Directory.GetFiles(strStampa, "BSRESTOR-*.txt"), New String() {}), Function(f) IO.File.GetLastWriteTime(f) >= dInizio)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld, strPc)
      End Try
    End Using
  End Sub
End Class
