Imports Xunit

''' <summary>
''' 097: the authorisation batches window FRMCGAUTO (BNCGAUTO) on CLECGAUTO (592, on 238 CLECGDIST)
''' and CLDCGAUTO (593), with its batch dialog FRMCGSED3 (594). A batch is opened (Apri, through
''' the dialog), a due date taken out of it and the batch saved; a new batch takes the due dates
''' picked in the selection window FRMCGSESC (681, BNCGSESC).
''' </summary>
Public Class AutoFormTest
  Private Const Conto As Integer = 99097001

  ''' <summary>Answers the batch dialog FRMCGSED3 with payment type, year and number.</summary>
  Private Class SceltaDistinta
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private strTipo As String, nAnno As Integer, nNumero As Integer

    Public Sub New(ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer)
      Me.strTipo = strTipo : Me.nAnno = nAnno : Me.nNumero = nNumero
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        If TypeOf f Is FRMCGSED3 AndAlso f.Visible Then
          Dim dlg As FRMCGSED3 = DirectCast(f, FRMCGSED3)
          dlg.cbTipopag.SelectedValue = strTipo
          dlg.edAnno.Text = nAnno.ToString
          dlg.edNumero.Text = nNumero.ToString
          dlg.cmdOk.PerformClick()
          Exit For
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>A timer that, once started, answers the selection window FRMCGSESC with the supplier's payables of type R.B. (2).</summary>
  Private Shared Function SelezioneDelFornitore() As Timer
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
                             If f.Name = "FRMCGSESC" AndAlso f.Visible Then
                               tmr.Stop()
                               Dim fs As Object = f
                               fs.edConto.Text = Conto.ToString
                               fs.cbDarave.SelectedValue = "A"
                               fs.cbTippaga.SelectedValue = "2"
                               fs.cmdConferma.PerformClick()
                               Exit For
                             End If
                           Next
                         End Sub
    Return tmr
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_scaden) VALUES (@p0, @p1, 'Fornitore autorizzazioni 097', 'F', 'S')", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
    For Each r As Object() In New Object()() {New Object() {1, 300}, New Object() {2, 200}}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                      "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_dtdist, sc_opdist) VALUES ('DEMO', @p0, 2031, ' ', 97, " &
                      "@p1, '2031-05-31', 'A', @p2, @p3, 0, 0, 2, 'N', 0, 'N', 'S', 2031, 97991, '2031-05-01', 'admin')", CLE__APP.DBTIPO.DBAZI, Conto, r(0), r(1), r(1))
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = 9097")
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMCGAUTO, host)
  End Function

  <Fact>
  Public Sub TlbSalva_ScadenzaTolta_EFuoriDallaDistinta()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991)
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        Dim dtt As DataTable = DirectCast(frm.dsAuto, DataSet).Tables("SCADEN")
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(500D, NTSCDec(frm.edTotale.Text))
        dtt.Select("sc_numrata = 2")(0)("sc_fldis") = "N"
        frm.tlbSalva.PerformClick()
        Dim dttDb As DataTable = oCld.OpenRecordsetPar("SELECT sc_numrata, sc_fldis, sc_numdist FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_numrata", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal("S", NTSCStr(dttDb.Rows(0)!sc_fldis))
        Assert.Equal(97991, NTSCInt(dttDb.Rows(0)!sc_numdist))
        Assert.Equal("N", NTSCStr(dttDb.Rows(1)!sc_fldis))
        Assert.Equal(0, NTSCInt(dttDb.Rows(1)!sc_numdist))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbApri_DistintaInesistente_NonApre()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97992)
      Dim frm As Object = Apri(host)
      Try
        Dim lst As New List(Of String)
        AddHandler DirectCast(frm.oCleAuto, CLECGAUTO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lst.Add(e.Message)
        frm.tlbApri.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("inesistente"))
        Assert.False(DirectCast(frm.grRighe, Control).Visible)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_NessunaScadenzaAutorizzata_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991)
      Dim frm As Object = Apri(host)
      Try
        Dim lst As New List(Of String)
        AddHandler DirectCast(frm.oCleAuto, CLECGAUTO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lst.Add(e.Message)
        frm.tlbApri.PerformClick()
        For Each dtr As DataRow In DirectCast(frm.dsAuto, DataSet).Tables("SCADEN").Rows
          dtr("sc_fldis") = "N"
        Next
        frm.tlbSalva.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("Nessuna scadenza autorizzata"))
        Assert.Equal(2, oCld.OpenRecordsetPar("SELECT sc_numrata FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_fldis = 'S' AND sc_numdist = 97991", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Nuovo opens the selection window FRMCGSESC (BNCGSESC): the supplier's payables of type R.B. picked there (the
  ''' batch's currency in dPar1) become the new batch, chosen in FRMCGSED3, all authorised; the due dates already in
  ''' batch 97991 stay out of it.
  ''' </summary>
  <Fact>
  Public Sub TlbNuovo_ScadenzeDellaSelezione_NuovaDistinta()
    Dim oCld As CLD__BASE = Dati()
    For Each r As Integer In New Integer() {1, 2}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                      "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist) VALUES ('DEMO', @p0, 2031, ' ', 98, @p1, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'N', 0, 0)",
                      CLE__APP.DBTIPO.DBAZI, Conto, r)
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97993), tmr As Timer = SelezioneDelFornitore()
      Dim frm As Object = Apri(host)
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        Dim dtt As DataTable = DirectCast(frm.dsAuto, DataSet).Tables("SCADEN")
        Assert.Equal(2, dtt.Select("sc_numpar = 98 AND sc_fldis = 'S'").Length)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(97993, DirectCast(frm.oCleAuto, CLECGAUTO).lDistNum)
        Assert.Equal(140D, NTSCDec(frm.edTotale.Text))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The batch's total shows as an amount (the due dates' amounts are money, two decimals), not "500.000000".</summary>
  <Fact>
  Public Sub TlbApri_Distinta_TotaleComeImporto()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991)
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        Assert.Equal(500D.ToString("0.00"), NTSCStr(frm.edTotale.Text))
        Assert.Equal("2031", NTSCStr(oCld.OpenRecordsetPar("SELECT sc_annpar FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_numrata = 1", CLE__APP.DBTIPO.DBAZI, Conto).Rows(0)!sc_annpar))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The bank typed in Banca for a new batch is saved with its due dates (sc_codbanc), and Apri shows it again.
  ''' </summary>
  <Fact>
  Public Sub TlbSalva_NuovaDistintaConBanca_BancaSalvataERiletta()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc) VALUES ('DEMO', 9097, 'Banca autorizzazioni 097')")
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                 "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_codbanc) VALUES (@p0, @p1, 2031, ' ', 98, 1, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'N', 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97994), tmr As Timer = SelezioneDelFornitore()
      Dim frm As Object = Apri(host)
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        Digita(frm.edBanca, "9097")
        Digita(frm.edDtdist, "")
        Assert.Equal("Banca autorizzazioni 097", NTSCStr(frm.lbBanca.Text))
        frm.tlbSalva.PerformClick()
        Assert.Equal(9097, NTSCInt(oCld.OpenRecordsetPar("SELECT sc_codbanc FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_numdist = 97994", CLE__APP.DBTIPO.DBAZI, Ditta, Conto).Rows(0)!sc_codbanc))
        frm.tlbApri.PerformClick()
        Assert.Equal(9097, NTSCInt(frm.edBanca.Text))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new batch saved with no bank typed leaves each due date's own bank (sc_codbanc, "Ns. banca" of FRMCGSCAD) as it was.
  ''' </summary>
  <Fact>
  Public Sub TlbSalva_NuovaDistintaSenzaBanca_BancheDelleScadenzeRestano()
    Dim oCld As CLD__BASE = Dati()
    For Each r As Integer() In New Integer()() {New Integer() {1, 852}, New Integer() {2, 851}}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                      "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_codbanc) VALUES (@p0, @p1, 2031, ' ', 98, @p2, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'N', 0, 0, @p3)",
                      CLE__APP.DBTIPO.DBAZI, Ditta, Conto, r(0), r(1))
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97995), tmr As Timer = SelezioneDelFornitore()
      Dim frm As Object = Apri(host)
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_codbanc FROM scaden WHERE codditt = @p0 AND sc_conto = @p1 AND sc_numdist = 97995 ORDER BY sc_numrata", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(852, NTSCInt(dtt.Rows(0)!sc_codbanc))
        Assert.Equal(851, NTSCInt(dtt.Rows(1)!sc_codbanc))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A batch whose due dates have banks of their own (852, 851), opened again: the head shows no bank, and saved after a
  ''' due date is taken out, the others keep their own banks.
  ''' </summary>
  <Fact>
  Public Sub TlbSalva_DistintaRiapertaSenzaBanca_BancheDelleScadenzeRestano()
    Dim oCld As CLD__BASE = Dati()
    For Each r As Integer() In New Integer()() {New Integer() {1, 852}, New Integer() {2, 851}, New Integer() {3, 851}}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                      "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_codbanc) VALUES ('DEMO', @p0, 2031, ' ', 98, @p1, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'S', 2031, 97996, @p2)",
                      CLE__APP.DBTIPO.DBAZI, Conto, r(0), r(1))
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97996)
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        Assert.Equal(0, NTSCInt(frm.edBanca.Text))
        DirectCast(frm.dsAuto, DataSet).Tables("SCADEN").Select("sc_numrata = 3")(0)("sc_fldis") = "N"
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_codbanc FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_numpar = 98 ORDER BY sc_numrata", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(852, NTSCInt(dtt.Rows(0)!sc_codbanc))
        Assert.Equal(851, NTSCInt(dtt.Rows(1)!sc_codbanc))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A batch on bank 850, opened again, its bank cleared and saved: its due dates lose the bank, and Apri shows none.</summary>
  <Fact>
  Public Sub TlbSalva_DistintaRiapertaBancaTolta_ScadenzeSenzaBanca()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE scaden SET sc_codbanc = 850 WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991)
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        Assert.Equal(850, NTSCInt(frm.edBanca.Text))
        Digita(frm.edBanca, "")
        frm.edBanca.SelectAll()
        PremiTasto(frm.edBanca, Keys.Delete)
        Digita(frm.edDtdist, "")
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_codbanc FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 ORDER BY sc_numrata", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(0, NTSCInt(dtt.Rows(0)!sc_codbanc))
        Assert.Equal(0, NTSCInt(dtt.Rows(1)!sc_codbanc))
        frm.tlbApri.PerformClick()
        Assert.Equal(0, NTSCInt(frm.edBanca.Text))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A batch on bank 850, opened again (the head shows 850), a due date added with the toolbar's new row and authorised,
  ''' saved with the bank untouched: every due date of the batch has bank 850.
  ''' </summary>
  <Fact>
  Public Sub TlbSalva_DistintaRiapertaScadenzaAggiunta_PrendeLaBanca()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE scaden SET sc_codbanc = 850 WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                    "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_codbanc, sc_numreg) VALUES ('DEMO', @p0, 2031, ' ', 98, 1, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'N', 0, 0, 0, 1)",
                    CLE__APP.DBTIPO.DBAZI, Conto)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991), tmr As Timer = SelezioneDelFornitore()
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        Assert.Equal(850, NTSCInt(frm.edBanca.Text))
        tmr.Start()
        frm.tlbRecordNuovo.PerformClick()
        DirectCast(frm.dsAuto, DataSet).Tables("SCADEN").Select("sc_numpar = 98")(0)("sc_fldis") = "S"
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_codbanc FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_numdist = 97991", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(3, dtt.Rows.Count)
        Assert.All(dtt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(850, NTSCInt(r!sc_codbanc)))
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Apri of a batch on a bank, then Stampa with the bank box untouched: its report BSCGAUTO prints the batch's two due dates with its bank's name and IBAN, no error box.</summary>
  <Fact>
  Public Sub TlbStampa_Distinta_StampaLeScadenze()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_prefiban, tb_cin, tb_abi, tb_cab, tb_csbf) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", CLE__APP.DBTIPO.DBAZI, Ditta, 9097, "Banca autorizzazioni 097", "IT60", "X", 5428, 11101, "123456")
    oCld.ExecutePar("UPDATE scaden SET sc_codbanc = 9097 WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSCGAUTO.RPT"), IO.Path.Combine(strRpt, "BSCGAUTO.RPT"), True)
    Dim strPrint As String = IO.Path.Combine(strRpt, "Print")
    If IO.Directory.Exists(strPrint) Then IO.Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaDistinta("2", 2031, 97991)
      Dim frm As Object = Apri(host)
      Try
        frm.tlbApri.PerformClick()
        frm.tlbStampa.PerformClick()
        Assert.Empty(op.lstTesti)
        Dim strTesto As String = IO.File.ReadAllText(Assert.Single(IO.Directory.GetFiles(strPrint, "BSCGAUTO*")))
        Assert.Contains("Rows of ttscaden2: 2", strTesto)
        Assert.Contains("Formula DESBANC = ""Banca autorizzazioni 097""", strTesto)
        Assert.Contains("Formula CODIBAN = ""IT60X0542811101000123456""", strTesto)
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A batch on a bank opened and saved, then a new batch printed with no bank typed: the old bank's IBAN is not printed.</summary>
  <Fact>
  Public Sub TlbStampa_NuovaDistintaSenzaBanca_NonStampaLaBancaPrecedente()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_prefiban, tb_cin, tb_abi, tb_cab, tb_csbf) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", CLE__APP.DBTIPO.DBAZI, Ditta, 9097, "Banca autorizzazioni 097", "IT60", "X", 5428, 11101, "123456")
    oCld.ExecutePar("UPDATE scaden SET sc_codbanc = 9097 WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_impval, sc_impvalda, " &
                    "sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis, sc_anndist, sc_numdist, sc_codbanc) VALUES (@p0, @p1, 2031, ' ', 98, 1, '2031-07-31', 'A', 70, 70, 0, 0, 2, 'N', 0, 'N', 'N', 0, 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Conto)
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSCGAUTO.RPT"), IO.Path.Combine(strRpt, "BSCGAUTO.RPT"), True)
    Dim strPrint As String = IO.Path.Combine(strRpt, "Print")
    If IO.Directory.Exists(strPrint) Then IO.Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As Timer = SelezioneDelFornitore()
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SceltaDistinta("2", 2031, 97991)
          frm.tlbApri.PerformClick()
          frm.tlbSalva.PerformClick()
        End Using
        Using dlg As New SceltaDistinta("2", 2031, 97997)
          tmr.Start()
          frm.tlbNuovo.PerformClick()
        End Using
        frm.tlbStampa.PerformClick()
        Dim strStampato As String = If(IO.Directory.Exists(strPrint), String.Concat(IO.Directory.GetFiles(strPrint).Select(AddressOf IO.File.ReadAllText)), "")
        Assert.DoesNotContain("IT60X0542811101000123456", strStampato)
      Finally
        DirectCast(frm.oCleAuto, CLECGAUTO).bHasChanged = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
