Imports Xunit

''' <summary>
''' 101: the bulk price list window FRMMGELAR (BNMGELAR) on CLEMGELAR (106) and CLDMGELAR (410), the
''' list prices written through CLELBMENU.ScriviPrezzo (267). Its modules (Moduli 38) are not in
''' the licence, so CLE__APP.CanExecute stops RunChild; the tests open it behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
<Collection("ElarForm")>
Public Class ElarFormTest
  Private ReadOnly dtNuovo As New Date(2031, 6, 1)

  Private Function Apri(ByRef host As Form) As FRMMGELAR
    Dim frm As New FRMMGELAR
    Assert.True(frm.Init(NuovoMenu(), Nothing, Ditta))
    Ospita(frm, host)
    Return frm
  End Function

  Friend Shared Function NuovoMenu() As CLE__MENU
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Return oMenu
  End Function

  Friend Shared Sub Ospita(ByVal frm As Form, ByRef host As Form)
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
  End Sub

  ''' <summary>Article ZZELAR1 with a price of 100 on general list 1 since 2020, in article selection list 9101.</summary>
  Friend Shared Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesvar, ar_prevar, ar_codroot, ar_codpdon, ar_codiva, ar_ultfase) VALUES ('DEMO', 'ZZELAR1', 'Articolo listini', 'PZ', 'N', 'N', ' ', 0, 0, 0)")
    oCld.Execute("INSERT INTO listini (codditt, lc_codart, lc_fase, lc_codlavo, lc_listino, lc_conto, lc_coddest, lc_codvalu, lc_unmis, lc_codtpro, lc_daquant, lc_aquant, lc_datagg, lc_datscad, lc_tipo, lc_prezzo, lc_perqta, lc_netto, lc_note, lc_codcas) " &
                 "VALUES ('DEMO', 'ZZELAR1', 0, 0, 1, 0, 0, 0, 'PZ', 0, 0, 9999999999, '2020-01-01', '2099-12-31', ' ', 100, 1, ' ', '', ' ')")
    oCld.Execute("INSERT INTO listsar (codditt, lsa_codlsar, lsa_codart, lsa_fase, lsa_riga) VALUES ('DEMO', 9101, 'ZZELAR1', 0, 1)")
    Return oCld
  End Function

  Friend Shared Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'ZZELAR1'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZELAR1'")
    oCld.Execute("DELETE FROM listsar WHERE codditt = 'DEMO' AND lsa_codlsar IN (9101, 9102)")
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'A' AND mm_anno = 2091")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'A' AND tm_anno = 2091")
  End Sub

  ''' <summary>A run of type nTipo from list 1 to list 2 on dtNuovo, +10%, over selection list nLista, from the toolbar.</summary>
  Private Sub Elabora(ByVal frm As FRMMGELAR, ByVal nTipo As Integer, ByVal nLista As Integer)
    frm.cbTipoElaborazione.SelectedValue = nTipo
    Application.DoEvents()
    frm.edListpar.Text = "1"
    frm.edListelab.Text = "2"
    frm.edDatagg.Text = dtNuovo.ToShortDateString
    frm.edDataListinoRiferim.Text = dtNuovo.ToShortDateString
    frm.opPercentuale.Checked = True
    frm.edRicar1.Text = "10"
    frm.edCodlsar.Text = nLista.ToString
    frm.ckElaborazione.Checked = True
    frm.ckVisRisultati.Checked = False
    frm.tlbElabora.PerformClick()
    Application.DoEvents()
  End Sub

  Private Function Lista2(ByVal oCld As CLD__BASE) As DataTable
    Return oCld.OpenRecordset("SELECT lc_prezzo, lc_datagg, lc_datscad FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'ZZELAR1' AND lc_listino = 2 AND lc_conto = 0")
  End Function

  <Fact>
  Public Sub TlbElabora_Listino2DaListino1_PiuDieciPerCento()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGELAR = Apri(host)
      Try
        Elabora(frm, 1, 9101)
        Dim dtt As DataTable = Lista2(oCld)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(110D, NTSCDec(dtt.Rows(0)!lc_prezzo))
        Assert.Equal(dtNuovo, NTSCDate(dtt.Rows(0)!lc_datagg))
        Assert.Equal(New Date(2099, 12, 31), NTSCDate(dtt.Rows(0)!lc_datscad))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Seleziona articoli: the article picked in the zoom (its condition artico.ar_codart IN (...)) is the one the run writes.</summary>
  <Fact>
  Public Sub TlbElabora_ArticoloDallaSelezione_Listino2()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is NTSZOOM.FrmZoom AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim z As NTSZOOM.FrmZoom = f
                                 z.edCerca.Text = "ZZELAR1"
                                 Application.DoEvents()
                                 z.cmdOk.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As FRMMGELAR = Apri(host)
      Try
        tmr.Start()
        frm.cmdSeleziona.PerformClick()
        Assert.Equal("artico.ar_codart IN ('ZZELAR1')", frm.oCleElar.strWhereFiar)
        Elabora(frm, 1, 0)
        Assert.Equal(110D, NTSCDec(Lista2(oCld).Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Confirms the row dialog (FRMMGINEA) and the preview (FRMMGVRIS) of a run with pre-elaboration.</summary>
  Private Class Conferme
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Public lstDialoghi As New List(Of String)
    Public Sub New()
      tmr.Start()
    End Sub
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        Dim o As Object = f
        If f.Visible AndAlso f.GetType.Name = "FRMMGINEA" Then
          lstDialoghi.Add(f.GetType.Name)
          o.cmdOk.PerformClick()
          Exit For
        ElseIf f.Visible AndAlso f.GetType.Name = "FRMMGVRIS" Then
          lstDialoghi.Add(f.GetType.Name)
          o.tlbElabora.PerformClick()
          Exit For
        End If
      Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  <Fact>
  Public Sub TlbElabora_PreelaborazioneConfermata_Scrive()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, c As New Conferme
      Dim frm As FRMMGELAR = Apri(host)
      Try
        frm.ckVisRisultati.Checked = True
        frm.ckElaborazione.Checked = False
        frm.cbTipoElaborazione.SelectedValue = 1
        frm.edListpar.Text = "1"
        frm.edListelab.Text = "2"
        frm.edDatagg.Text = dtNuovo.ToShortDateString
        frm.edDataListinoRiferim.Text = dtNuovo.ToShortDateString
        frm.opPercentuale.Checked = True
        frm.edRicar1.Text = "10"
        frm.edCodlsar.Text = "9101"
        frm.tlbElabora.PerformClick()
        Application.DoEvents()
        Assert.Equal(New String() {"FRMMGINEA", "FRMMGVRIS"}, c.lstDialoghi.ToArray)
        Dim dtt As DataTable = Lista2(oCld)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(110D, NTSCDec(dtt.Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_SenzaContoOSenzaArticoli_NonScrive()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      ' The licence stays in force: the start's path refuses the program.
      Dim oMenu As New CLE__MENU
      oMenu.Init(NuovaApp())
      Assert.False(oMenu.RunChild("SytaVan", "FRMMGELAR", "", Ditta, "", "BNMGELAR", Nothing, "", False, True))
      Dim frm As FRMMGELAR = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleElar, CLE__BASE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' A customer's list from the generic one needs the customer.
        Elabora(frm, 6, 9101)
        Assert.Contains(lstMsg, Function(s) s.Contains("cliente/fornitore di riferimento"))
        ' A selection list holding no article gives nothing to compute.
        Elabora(frm, 1, 9102)
        Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono dati"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'ZZELAR1' AND lc_listino <> 1").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A currency picked for the starting list: its rate of the update date (CAMBI) fills the rate box.</summary>
  <Fact>
  Public Sub EdValpar_Validated_CambioDelGiorno()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM cambi WHERE wx_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, 9106)
    oCld.ExecutePar("DELETE FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, 9106)
    oCld.ExecutePar("INSERT INTO tabvalu (codditt, tb_codvalu, tb_desvalu) VALUES ('DEMO', @p0, 'Valuta listini')", CLE__APP.DBTIPO.DBAZI, 9106)
    oCld.ExecutePar("INSERT INTO cambi (wx_codvalu, wx_dtvalid, wx_cambio) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, 9106, New Date(2031, 1, 1), 1.25D)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGELAR = Apri(host)
      Try
        frm.edDatagg.Text = dtNuovo.ToShortDateString
        frm.edValpar.Text = "9106"
        frm.edValpar_Validated(frm.edValpar, EventArgs.Empty)
        Assert.Equal(1.25D, NTSCDec(frm.edCambiopar.Text))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM cambi WHERE wx_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, 9106)
        oCld.ExecutePar("DELETE FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, 9106)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class

''' <summary>
''' 101: FRMMGELAR_F (BNMGELAR), the run without reference date and selection list, its articles
''' picked from documents through the dialog FRMMGADOC (411). Opened behind the licence check too.
''' </summary>
<Collection("ElarForm")>
Public Class ElarFFormTest
  ''' <summary>Fills and confirms the documents dialog when it opens: type A, year nAnno, series Z.</summary>
  Private Class Documenti
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Private ReadOnly nAnno As Integer
    Public Sub New(ByVal nAnnoDoc As Integer)
      nAnno = nAnnoDoc
      tmr.Start()
    End Sub
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        Dim d As FRMMGADOC = TryCast(f, FRMMGADOC)
        If d IsNot Nothing AndAlso d.Visible AndAlso d.DialogResult = DialogResult.None Then
          d.edTipork.Text = "A"
          d.edAnno.Text = nAnno.ToString
          d.edSerieini.Text = "Z"
          d.edSeriefin.Text = "Z"
          d.cmdConferma.PerformClick()
          If d.DialogResult = DialogResult.None Then d.Close()
          Exit For
        End If
      Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  <Fact>
  Public Sub TlbElabora_ArticoliDaDocumento_Listino3()
    Dim oCld As CLD__BASE = ElarFormTest.Dati()
    oCld.Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc) VALUES ('DEMO', 'A', 2091, 'Z', 9101)")
    oCld.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart) VALUES ('DEMO', 'A', 2091, 'Z', 9101, 1, 'ZZELAR1')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As New FRMMGELAR_F
      Assert.True(frm.Init(ElarFormTest.NuovoMenu(), Nothing, Ditta))
      ElarFormTest.Ospita(frm, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleElar, CLE__BASE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' Documents of a year that has none: nothing is picked.
        Using New Documenti(2092)
          frm.cmdArticoliDaDoc.PerformClick()
        End Using
        Assert.False(frm.oCleElar.bSeleziona)
        Assert.Contains(op.lstRisposte, Function(s) s <> "")
        Using New Documenti(2091)
          frm.cmdArticoliDaDoc.PerformClick()
        End Using
        Assert.True(frm.oCleElar.bSeleziona)
        frm.cbTipoElaborazione.SelectedValue = 1
        frm.edListpar.Text = "1"
        frm.edListelab.Text = "3"
        frm.edDatagg.Text = New Date(2031, 6, 1).ToShortDateString
        frm.opPercentuale.Checked = True
        frm.edRicar1.Text = "20"
        frm.ckElaborazione.Checked = True
        frm.ckVisRisultati.Checked = False
        frm.tlbElabora.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT lc_prezzo FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'ZZELAR1' AND lc_listino = 3 AND lc_conto = 0")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(120D, NTSCDec(dtt.Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        ElarFormTest.Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
