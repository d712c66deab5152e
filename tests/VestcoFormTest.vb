Imports System.IO
Imports Xunit

''' <summary>
''' 182: the overpack labels print FRMVESTCO (BNVESTCO) on CLEVESTCO (536, BEVESTCO) and CLDVESTCO (537,
''' BDVESTCO). Its modules are not among the demo company's, so it is opened behind CLE__APP.CanExecute
''' (Init'ed and shown as RunChild does next).
''' </summary>
Public Class VestcoFormTest
  Private Const Conto As Integer = 99182

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_indir, an_cap, an_citta, an_prov) VALUES ('DEMO', @p0, 'Cliente 182', 'Via Colli 1', '40100', 'Bologna', 'BO')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totcoll, tm_peso, tm_totdoc) VALUES ('DEMO', 'B', 2091, 'Z', 9182, @p0, '2091-05-05', 2, 12.5, 300)", CLE__APP.DBTIPO.DBAZI, Conto)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = 2091 AND tm_numdoc = 9182")
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = 2091 AND td_numord = 9183")
    oCld.Execute("DELETE FROM tabport WHERE codditt = 'DEMO' AND tb_codport = 918")
  End Sub

  Private Function Apri(ByRef host As Form) As Object
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Path.Combine(CLN__STD.DirParti(NuovaApp().NetDir, "BNVESTCO"), "BNVESTCO.dll"))
    Return ApriDietroLicenza(Activator.CreateInstance(asm.GetType("SytaVan.FRMVESTCO")), host)
  End Function

  ''' <summary>The ranges of the 2091 delivery notes of the test's account.</summary>
  Private Sub Intervalli(ByVal frm As Object)
    frm.edAnno.Text = "2091"
    frm.edDaldat.Text = "01/01/2091"
    frm.edAlldat.Text = "31/12/2091"
    frm.edDalcon.Text = Conto.ToString
    frm.edAlcont.Text = Conto.ToString
    frm.edDalser.Text = "Z"
    frm.edAlseri.Text = "Z"
    frm.opDdteme.Checked = True
  End Sub

  <Fact>
  Public Sub TlbStampa_UnaEtichettaPerCollo()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSVESTCO.RPT"), Path.Combine(strRpt, "BSVESTCO.RPT"), True)
    Dim dInizio As Date = Now.AddSeconds(-1)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Intervalli(frm)
        frm.tlbStampa.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM ttstco WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY tmt_numcollo", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lInstID))
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(2, NTSCInt(dtt.Rows(1)!tmt_numcollo))
        Assert.Equal(2, NTSCInt(dtt.Rows(0)!tmt_totcolli))
        Assert.Equal("Cliente 182", NTSCStr(dtt.Rows(0)!tmt_descr1))
        Assert.Equal("Bologna", NTSCStr(dtt.Rows(0)!tmt_citta))
        Assert.Equal(9182, NTSCInt(dtt.Rows(0)!tmt_numdoc))
        ' The print of the labels was written, with the rows of the work table.
        Dim strPrint As String = Path.Combine(strRpt, "Print")
        Dim files = Directory.GetFiles(strPrint, "BSVESTCO*").Where(Function(f) File.GetLastWriteTime(f) >= dInizio).ToList
        Assert.Single(files)
        Assert.Contains("Cliente 182", File.ReadAllText(files(0)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_IntervalliErratiONessunDocumento_NonScrive()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleStco, CLEVESTCO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' A start account past the end one: the ranges are refused and reset.
        Intervalli(frm)
        frm.edDalcon.Text = (Conto + 1).ToString
        Assert.False(frm.CheckIntervalli())
        Assert.Equal("0", NTSCStr(frm.edDalcon.Text))
        ' A year with no delivery note of the account: nothing to label.
        Intervalli(frm)
        frm.edAnno.Text = "2092"
        frm.edDaldat.Text = "01/01/2092"
        frm.edAlldat.Text = "31/12/2092"
        Dim strRpt As String = NuovaApp().RptDir
        Directory.CreateDirectory(strRpt)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSVESTCO.RPT"), Path.Combine(strRpt, "BSVESTCO.RPT"), True)
        frm.tlbStampa.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessun documento"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT * FROM ttstco WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lInstID)).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>"Impegni" (customer commitments): the labels of a commitment of the account take its port's description.</summary>
  <Fact>
  Public Sub TlbStampa_Impegni_EtichettaColPorto()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabport (codditt, tb_codport, tb_desport) VALUES ('DEMO', 918, 'Porto franco 182')")
    oCld.ExecutePar("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_totcoll, td_peso, td_porto) VALUES ('DEMO', 'R', 2091, 'Z', 9183, @p0, '2091-05-06', 1, 3, 918)", CLE__APP.DBTIPO.DBAZI, Conto)
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSVESTCO.RPT"), Path.Combine(strRpt, "BSVESTCO.RPT"), True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Intervalli(frm)
        frm.opImpcli.Checked = True
        frm.tlbStampa.PerformClick()
        Assert.Empty(op.lstTesti)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM ttstco WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lInstID))
        Assert.Equal(9183, NTSCInt(Assert.Single(dtt.Rows.Cast(Of DataRow))!tmt_numdoc))
        Assert.Equal("Porto franco 182", NTSCStr(dtt.Rows(0)!tmt_desporto))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
