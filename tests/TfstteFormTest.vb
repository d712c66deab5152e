Imports Xunit

''' <summary>252: the treasury statistics window FRMTFSTTE (BNTFSTTE; the demo licence lacks its module, so it opens behind the check) on CLETFSTTE (221, BETFSTTE) and 081 CLDTFSTTE.</summary>
Public Class TfstteFormTest
  Private Const CONTO As Integer = 98765431

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO)
    Return oCld
  End Function

  ''' <summary>Sets the period from today with 30-day grouping, amounts in euro, all integrative codes.</summary>
  Private Sub Periodo(ByVal frm As Object, ByVal nGGragg As Integer)
    frm.edDataDa.Text = Date.Today.ToShortDateString
    frm.edDataA.Text = Date.Today.AddDays(90).ToShortDateString
    frm.edRaggruppa.Text = nGGragg.ToString
    frm.opImportiEuro.Checked = True
    frm.ckIntegr.Checked = True
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub TlbStampaVideo_RicalcolaDatpreip_RiportaLaDataPrevistaAllaScadenza()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim dtSca As Date = Date.Today.AddDays(10)
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_dtprevip, sc_flsaldato, sc_integr) " & _
                    "VALUES ('DEMO', @p0, 2026, ' ', 1, 1, @p1, @p2, 'N', 'N'), ('DEMO', @p0, 2026, ' ', 1, 2, @p1, @p2, 'S', 'N')", _
                    CLE__APP.DBTIPO.DBAZI, CONTO, dtSca, dtSca.AddDays(30))
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        frm.opStatLavoro.Checked = True
        Periodo(frm, 30)
        frm.ckRicalcolaDatpreip.Checked = True
        frm.tlbStampaVideo.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_numrata, sc_dtprevip FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_numrata", CLE__APP.DBTIPO.DBAZI, CONTO)
        Assert.Equal(2, dtt.Rows.Count)
        ' The open instalment gets its due date back; the settled one keeps its date.
        Assert.Equal(dtSca, NTSCDate(dtt.Rows(0)!sc_dtprevip))
        Assert.Equal(dtSca.AddDays(30), NTSCDate(dtt.Rows(1)!sc_dtprevip))
      Finally
        ChiudiForm(frm, host)
        Dati()
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampaVideo_RaggruppamentoZeroOValutaInesistente_Segnala()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleStte, CLETFSTTE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.opSaldiTempo.Checked = True
        Periodo(frm, 0)
        frm.tlbStampaVideo.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Giorni di raggruppamento"))
        frm.edRaggruppa.Text = "30"
        frm.opImportiValuta.Checked = True
        frm.edValuta.Text = "9876"
        frm.tlbStampaVideo.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Codice valuta inesistente"))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' The balance projection reads the receivables presented to a bank (sc_dtdist &lt;&gt; ''): a date compared with '' is
  ''' 1900-01-01, as on SQL Server, so the query runs and the program's error log gets no database error; the company's
  ''' accounting data and settings (anaditac, tabpecg 1 of db/rows.sql) are read without a message.
  ''' </summary>
  <Fact>
  Public Sub TlbStampaVideo_SaldiNelTempo_NessunErroreSulleDateInDistinta()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSTFSTTE.RPT"), IO.Path.Combine(strRpt, "BSTFSTTE.RPT"), True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        Dim strLog As String = NTSCStr(frm.oApp.ErrorLogFile)
        Assert.NotEqual("", strLog)
        Dim nPrima As Integer = If(IO.File.Exists(strLog), IO.File.ReadAllBytes(strLog).Length, 0)
        frm.opSaldiTempo.Checked = True
        Periodo(frm, 30)
        frm.tlbStampaVideo.PerformClick()
        Dim bLog As Byte() = If(IO.File.Exists(strLog), IO.File.ReadAllBytes(strLog), New Byte() {})
        Dim strNuovo As String = Text.Encoding.UTF8.GetString(bLog, nPrima, bLog.Length - nPrima)
        Assert.DoesNotContain("22007", strNuovo)
        Assert.Empty(op.lstTesti)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>Stampa of "Statistiche lavoro bancario": its report BSTFSTT2 prints the postings on the bank's account in the period.</summary>
  <Fact>
  Public Sub TlbStampa_StatisticheLavoro_StampaLeRegistrazioniDellaBanca()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = 9252")
    oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 925201")
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_conbanc) VALUES ('DEMO', 9252, 'Banca 252', @p0)", CLE__APP.DBTIPO.DBAZI, CONTO)
    oCld.ExecutePar("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_dare, pn_avere, pn_integr, pn_codvalu) VALUES ('DEMO', " &
                 "@p0, 925201, 1, @p1, 150, 0, 'N', 0)", CLE__APP.DBTIPO.DBAZI, Date.Today.AddDays(5), CONTO)
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSTFSTT2.RPT"), IO.Path.Combine(strRpt, "BSTFSTT2.RPT"), True)
    Dim strPrint As String = IO.Path.Combine(strRpt, "Print")
    If IO.Directory.Exists(strPrint) Then IO.Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        frm.opStatLavoro.Checked = True
        Periodo(frm, 30)
        frm.edBancaDa.Text = "9252"
        frm.edBancaA.Text = "9252"
        frm.tlbStampa.PerformClick()
        Assert.Empty(op.lstTesti)
        Dim strTesto As String = IO.File.ReadAllText(IO.Directory.GetFiles(strPrint, "BSTFSTT2*").Single)
        Assert.Contains("Rows of tabbanc: 1", strTesto)
        Assert.Contains("9252 | Banca 252 | " & CONTO, strTesto)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = 9252")
        oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_numreg = 925201")
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' Stampa of "Proiezione saldi banche" (the default) and of "Posizione finanziaria netta", with the company's bills
  ''' settings (tabpecg code 1 of db/rows.sql, whose causal of the bills issued tb_cauemef the projection reads): both reports come out.
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_ProiezioneSaldiEPosizioneFinanziaria_Stampate()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    For Each strFile As String In New String() {"BSTFSTTE.RPT", "BSTFSTT4.RPT"}
      IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", strFile), IO.Path.Combine(strRpt, strFile), True)
    Next
    Dim strPrint As String = IO.Path.Combine(strRpt, "Print")
    If IO.Directory.Exists(strPrint) Then IO.Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTFSTTE, host)
      Try
        Assert.True(CBool(frm.opSaldiTempo.Checked))
        Periodo(frm, 30)
        frm.tlbStampa.PerformClick()
        frm.opPosFin.Checked = True
        frm.tlbStampa.PerformClick()
        Assert.True(op.lstTesti.Count = 0, String.Join("|", op.lstTesti))
        Assert.Single(IO.Directory.GetFiles(strPrint, "BSTFSTTE*"))
        Assert.Single(IO.Directory.GetFiles(strPrint, "BSTFSTT4*"))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
