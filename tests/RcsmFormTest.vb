Imports Xunit

''' <summary>
''' 133: the minimum stock recalculation FRMMGRCSM with its list FRMMGLIAR (BNMGRCSM), on CLEMGRCSM
''' (420) and CLDMGRCSM (421), work table ttartinvf. Their module (Moduli 32, ModuliExt 4096) is not
''' in the licence, so CLE__APP.CanExecute stops RunChild; the tests open the window behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class RcsmFormTest
  Private Function Apri(ByRef host As Form) As FRMMGRCSM
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGRCSM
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

  Private Sub Chiudi(ByVal frm As Form, ByVal host As Form)
    Try
      frm.Close()
    Finally
      host.Close()
      host.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' Warehouse 9861, an unload reason (sales), article ZZRCSM1 (minimum stock 40) unloaded 30 and 20
  ''' in March 2026 and 100 in April, article ZZRCSM2 (minimum stock 7) never moved.
  ''' </summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES ('DEMO', 9861, 'Magazzino RCSM', 'N')")
    oCld.Execute("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_scapro, tb_scavar) VALUES ('DEMO', 9861, 'Vendita RCSM', -1, 1, 0, 0)")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_scomin, ar_polriord) VALUES ('DEMO', 'ZZRCSM1', 'Bullone M8', 40, 'M'), ('DEMO', 'ZZRCSM2', 'Dado M8', 7, 'M')")
    Dim n As Integer = 0
    For Each v As Object() In New Object()() {New Object() {"2026-03-03", 30}, New Object() {"2026-03-09", 20}, New Object() {"2026-04-01", 100}}
      n += 1
      oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_magaz) VALUES ('DEMO', 'B', 2026, 'Z', @p0, @p1, 9861)", CLE__APP.DBTIPO.DBAZI, (98600 + n), CStr(v(0)))
      oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_causale, mm_magaz, mm_fase, mm_quant) VALUES ('DEMO', 'B', 2026, 'Z', @p0, 1, 'ZZRCSM1', 9861, 9861, 0, @p1)", CLE__APP.DBTIPO.DBAZI, (98600 + n), CInt(v(1)))
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = 2026 AND mm_serie = 'Z' AND mm_numdoc BETWEEN 98601 AND 98609")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'Z' AND tm_numdoc BETWEEN 98601 AND 98609")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZRCSM1', 'ZZRCSM2')")
    oCld.Execute("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum = 9861")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9861")
    oCld.Execute("DELETE FROM ttartinvf WHERE codditt = 'DEMO' AND ar_codart IN ('ZZRCSM1', 'ZZRCSM2')")
  End Sub

  Private Function Scomin(ByVal oCld As CLD__BASE, ByVal strCodart As String) As Decimal
    Return NTSCDec(oCld.OpenRecordsetPar("SELECT ar_scomin FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, strCodart).Rows(0)!ar_scomin)
  End Function

  ''' <summary>The run's settings: 2-11 March 2026 (10 days), sales unloads, 10 days of cover, rounding 1, the two articles picked.</summary>
  Private Sub Imposta(ByVal frm As FRMMGRCSM, ByVal bManuale As Boolean)
    frm.edAammggIni.Text = NTSCStr(New Date(2026, 3, 2))
    frm.edAammggFin.Text = NTSCStr(New Date(2026, 3, 11))
    frm.edScorteGG.Text = "10"
    frm.edArrotond.Text = "1"
    frm.opFlclavo0.Checked = True
    frm.ckConsideraV.Checked = True
    frm.ckNonmov.Checked = False
    frm.ckTrend.Checked = False
    frm.ckEscludifestivi.Checked = False
    frm.ckElaborazioneManuale.Checked = bManuale
    ' The two articles picked in the article selection (cmdSeleziona's conditional zoom).
    Using z As New SceltaDaZoom("ar_codart", "ZZRCSM1", "ZZRCSM2")
      frm.cmdSeleziona.PerformClick()
    End Using
    Assert.True(frm.oCleRcsm.bSeleziona)
  End Sub

  ''' <summary>
  ''' Elabora, automatic: ZZRCSM1's 50 unloaded in the 10 days make 5 a day, times 10 days of cover a
  ''' minimum stock of 50, written to the article; ZZRCSM2, not moved, keeps its 7.
  ''' </summary>
  <Fact>
  Public Sub TlbElabora_Automatica_AggiornaLaScortaMinima()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGRCSM = Apri(host)
      Try
        Imposta(frm, False)
        frm.tlbElabora.PerformClick()
        Assert.Equal(50D, Scomin(oCld, "ZZRCSM1"))
        Assert.Equal(7D, Scomin(oCld, "ZZRCSM2"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ar_conver, ar_qtacon2, ar_scomin FROM ttartinvf WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, frm.oCleRcsm.lIITTArticox)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(50D, NTSCDec(dtt.Rows(0)!ar_conver))
        Assert.Equal(5D, NTSCDec(dtt.Rows(0)!ar_qtacon2))
        Assert.Equal(40D, NTSCDec(dtt.Rows(0)!ar_scomin))
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Elabora, manual: the list opens with the computed 50; a negative minimum stock is refused
  ''' (the list stays open), 12 is taken and confirmed, and the article gets 12.
  ''' </summary>
  <Fact>
  Public Sub TlbElabora_Manuale_ScortaNegativaRifiutataPoiSalvata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Dim dCalcolata As Decimal = -1
    Dim nPasso As Integer = 0
    Using op As New OperatoreCheRisponde, tmr As New Timer
      Dim frm As FRMMGRCSM = Apri(host)
      AddHandler frm.oCleRcsm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim frmL As FRMMGLIAR = TryCast(f, FRMMGLIAR)
                               If frmL Is Nothing OrElse Not frmL.Visible Then Continue For
                               Dim drv As DataRowView = DirectCast(frmL.dcLiar.Current, DataRowView)
                               nPasso += 1
                               If nPasso = 1 Then
                                 dCalcolata = NTSCDec(drv!ar_pesoca)
                                 drv!ar_pesoca = -5
                               Else
                                 drv!ar_pesoca = 12
                               End If
                               frmL.cmdOk.PerformClick()
                               Exit For
                             Next
                           End Sub
      tmr.Interval = 150
      tmr.Start()
      Try
        Imposta(frm, True)
        frm.tlbElabora.PerformClick()
        Assert.Equal(50D, dCalcolata)
        Assert.Contains(lstMsg, Function(s) s.Contains("non può essere negativa"))
        Assert.Equal(12D, Scomin(oCld, "ZZRCSM1"))
      Finally
        tmr.Stop()
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A warehouse of the range that does not exist is refused; an existing one shows its description.</summary>
  <Fact>
  Public Sub EdCodmagIni_MagazzinoInesistente_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGRCSM = Apri(host)
      AddHandler frm.oCleRcsm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
      Try
        frm.opFlclavo2.Checked = True
        frm.edCodmagIni.Text = "9869"
        frm.edCodmagIni_Validated(frm.edCodmagIni, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("9869") AndAlso s.Contains("inesistente"))
        Assert.NotEqual("9869", frm.edCodmagIni.Text)
        frm.edCodmagIni.Text = "9861"
        frm.edCodmagIni_Validated(frm.edCodmagIni, EventArgs.Empty)
        Assert.Equal("Magazzino RCSM", frm.lbDescodmagIni.Text)
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The window opens with today's date in "Da data", without the time of day that Elabora would take into its filter.</summary>
  <Fact>
  Public Sub Apertura_DaDataOggiSenzaOra()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGRCSM = Apri(host)
      Try
        Assert.Equal(Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), frm.edAammggIni.Text)
      Finally
        Chiudi(frm, host)
      End Try
    End Using
  End Sub
End Class
