Imports System.IO
Imports Xunit

''' <summary>FRMDBSTDB (behind the licence check, as DbstdbFormTest opens it): a component's decimal quantity in the explosion and its print.</summary>
Public Class DbstdbQuantitaTest
  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movdis WHERE codditt = 'DEMO' AND md_coddb = 'ZZ136QPF'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZ136QPF', 'ZZ136QKG')")
  End Sub

  ''' <summary>A product made of 2.5 KG of a material: the work table holds 2.5, not 3, and the print 2,5 (the program's culture).</summary>
  <Fact>
  Public Sub TlbStampa_QuantitaDecimale_StampataComeNellaDistinta()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    For Each r As String() In {New String() {"ZZ136QPF", "PZ"}, New String() {"ZZ136QKG", "KG"}}
      oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesfasi, ar_codtagl, ar_perqta, ar_tipoopz, ar_ultfase) VALUES ('DEMO', " &
                   "@p0, @p1, @p2, 'N', 0, 1, ' ', 0)", CLE__APP.DBTIPO.DBAZI, r(0), "Articolo " & r(0), r(1))
    Next
    oCld.Execute("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant, md_unmis, md_quantump, md_ump, md_interr, md_proven) " &
                 "VALUES ('DEMO', 'ZZ136QPF', 1, 'ZZ136QKG', 2.5, 'KG', 2.5, 'KG', 'N', 'C')")
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt"), "BSDBSTD*.RPT")
      File.Copy(f, Path.Combine(strRpt, Path.GetFileName(f)), True)
    Next
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Digita(frm.edDaCodart, "ZZ136QPF")
        Digita(frm.edQuant, "1")
        frm.tlbStampa.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_quant FROM ttstdb WHERE codditt = 'DEMO' AND instid = @p0 AND tt_codfigli = 'ZZ136QKG'", CLE__APP.DBTIPO.DBAZI, frm.oCleStdb.nIITTstdb)
        Assert.Equal(2.5D, NTSCDec(dtt.Rows(0)!tt_quant))
        Dim strTesto As String = File.ReadAllText(Directory.GetFiles(strPrint).Single)
        Assert.Contains("2,5", strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
