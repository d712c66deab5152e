Imports Xunit

''' <summary>
''' 074 FRMORGSOR, its versions FRMORGSOR_T / _F and its sub-windows in use (opened behind the purchase check, as RunChild
''' does next): the rows of a pick list (FRMMGSELI), the packages typed in the smaller versions' grid, the instalments of
''' an order (FRMORDTSC), the open rows of the customer's other orders (FRMORHLMO).
''' </summary>
Public Class OrgsorFinestreTest
  Private Const Serie As String = "H8"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 94800001
  Private Const Cod As Integer = 9481
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('OR48A', 'OR48B')", Ditta)
    Sql("DELETE FROM movlist WHERE codditt = @p0 AND ml_numlist = @p1", Ditta, Cod)
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", Ditta, Cod)
    Sql("DELETE FROM tabciva WHERE tb_codciva = @p0", Cod)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = @p0", Cod)
  End Sub

  ''' <summary>A customer paying at 30 days, a warehouse, an article sold by the piece and one sold in cases of 6 (CF).</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente ordini 48', @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'OR48A', 'Articolo ordini 48', 'PZ', @p1, 'N')", Ditta, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_umdapr, ar_confez2, ar_qtacon2) VALUES (@p0, 'OR48B', 'Articolo a cartoni 48', 'PZ', @p1, 'N', 'C', 'CF', 6)", Ditta, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino ordini 48')", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (@p0, 'Pagamento 48', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", Cod)
  End Sub

  ''' <summary>A new customer commitment in frm (behind the purchase check), its head's customer, warehouse and payment set as the window binds them; the rows' tab shown.</summary>
  Private Function NuovoOrdine(ByVal frmNuovo As Form, ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(frmNuovo, host)
    frm.cbTipoDoc.SelectedValue = "R"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim oCle As CLEORGSOR = frm.oCleGsor
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_magaz = Cod
    oCle.dttET.Rows(0)!et_codpaga = Cod
    frm.tsGsor.SelectedTabPage = frm.TabPage2
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Runs fn on the dialog strNome once it shows (while the caller's click runs); the timer to start before the click.</summary>
  Private Function AlDialogo(ByVal strNome As String, ByVal fn As Action(Of Form)) As Timer
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             If f.Name = strNome AndAlso f.Visible Then
                               tmr.Stop()
                               fn(f)
                               Exit For
                             End If
                           Next
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>Menu Riga > Seleziona > Da lista selezionata on an order: the list picked in FRMMGSELI brings its lines in as rows, with no error.</summary>
  <Fact>
  Public Sub DaLista_RigheDellaListaNellOrdine()
    Prepara()
    Sql("INSERT INTO movlist (codditt, ml_numlist, ml_riga, ml_codart, ml_quant) VALUES (@p0, @p1, 1, 'OR48A', 7)", Ditta, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(New FRMORGSOR, host)
        Using tmr As Timer = AlDialogo("FRMMGSELI", Sub(f)
                                                      Dim o As Object = f
                                                      Dim dtt As DataTable = o.dttListe
                                                      o.grvListe.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("ml_numlist = " & Cod)(0))
                                                      o.cmdConferma.PerformClick()
                                                    End Sub)
          frm.tlbDaLista.PerformClick()
        End Using
        Dim dtr As DataRow = Assert.Single(frm.oCleGsor.dttEC.Select())
        Assert.Equal("OR48A", CLN__STD.NTSCStr(dtr!ec_codart))
        Assert.Equal(7D, CLN__STD.NTSCDec(dtr!ec_quant))
        Assert.Equal(Cod, CLN__STD.NTSCInt(dtr!ec_magaz))
        Assert.Empty(op.lstTesti)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMORGSOR_T and FRMORGSOR_F show the packages, not the quantity: 2 cases typed in the grid's row of an article sold
  ''' in cases of 6 make its quantity 12 (and the row's value); its price 2 typed, the foot (3 - Piede) shows the order's
  ''' totals, 24 and its VAT.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_ColliDigitati_DannoLaQuantitaEITotali()
    For Each fNuovo As Func(Of Form) In New Func(Of Form)() {Function() New FRMORGSOR_T, Function() New FRMORGSOR_F}
      Prepara()
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = NuovoOrdine(fNuovo(), host)
          Dim grid As DataGridView = frm.grRighe
          grid.Focus()
          Application.DoEvents()
          VebollFinestreTest.ScriviRigaNuova(grid, "ec_codart", "OR48B")
          Assert.True(ScriviCella(grid, grid.CurrentCell.RowIndex, "ec_colli", "2"))
          Dim dtr As DataRow = Assert.Single(frm.oCleGsor.dttEC.Select())
          Assert.Equal("CF", CLN__STD.NTSCStr(dtr!ec_unmis))
          Assert.Equal(12D, CLN__STD.NTSCDec(dtr!ec_quant))
          Assert.True(ScriviCella(grid, grid.CurrentCell.RowIndex, "ec_prezzo", "2"))
          frm.tsGsor.SelectedTabPage = frm.TabPage3
          Application.DoEvents()
          Assert.Equal(24D, CLN__STD.NTSCDec(frm.edTotImponib.Text))
          Assert.Equal(5.28D, CLN__STD.NTSCDec(frm.edTotIva.Text))
          Assert.Equal(29.28D, CLN__STD.NTSCDec(frm.edTotale.Text))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>
  ''' 4-Note e varie > Visualizza scadenze on an order of 2 x 10.5 (25.62 with its VAT) paid at 30 days: FRMORDTSC shows
  ''' its instalment, computed as a document's, and Esci closes it.
  ''' </summary>
  <Fact>
  Public Sub VisualizzaScadenze_RataDellOrdine()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strRata As String = Nothing
    Dim bChiusa As Boolean = False
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(New FRMORGSOR, host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.True(oCle.AggiungiRigaCorpo(False, "OR48A", 0, 0, 0, 0))
        oCle.dttEC.Rows(0)!ec_quant = 2D
        oCle.dttEC.Rows(0)!ec_prezzo = 10.5D
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        Using tmr As Timer = AlDialogo("FRMORDTSC", Sub(f)
                                                      strRata = f.Controls.Find("edEt_impsca_1", True)(0).Text
                                                      DirectCast(f.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                                      Application.DoEvents()
                                                      bChiusa = Not f.Visible
                                                      If Not bChiusa Then f.Dispose()
                                                    End Sub)
          frm.cmdModifScad.PerformClick()
        End Using
        Assert.Empty(op.lstTesti)
        Assert.Equal(CLN__STD.NTSCDate(oCle.dttET.Rows(0)!et_datdoc).AddMonths(1), CLN__STD.NTSCDate(oCle.dttET.Rows(0)!et_datsca_1))
        Assert.Equal(25.62D, CLN__STD.NTSCDec(strRata))
        Assert.True(bChiusa)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Menu Riga > Mostra precedenti ordini (Ctrl+Shift+F3) on a new order: FRMORHLMO lists the open row of the customer's
  ''' other order, with no error.
  ''' </summary>
  <Fact>
  Public Sub PrecedentiOrdini_RigheAperteDelCliente()
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas, td_valuta, td_scorpo, td_magaz, td_codpaga)" &
        " VALUES (@p0, 'R', @p1, @p2, 9, @p3, @p4, 'C', 0, 'N', @p5, @p5)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 9, 1, 'OR48A', 'Articolo ordini 48', 'PZ', 0, @p3, 4, 10.5, 42, @p3, 0, 0, 'C')", Ditta, Anno, Serie, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstOrdini As New List(Of Integer)
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(New FRMORGSOR, host)
        Using tmr As Timer = AlDialogo("FRMORHLMO", Sub(f)
                                                      Dim ds As DataSet = CObj(f).dsHlmo
                                                      If ds IsNot Nothing AndAlso ds.Tables.Contains("MOVORD") Then
                                                        lstOrdini.AddRange(ds.Tables("MOVORD").Select().Select(Function(r) CLN__STD.NTSCInt(r!mo_numord)))
                                                      End If
                                                      CObj(f).cmdAnnulla.PerformClick()
                                                    End Sub)
          frm.tlbPrecOrd.PerformClick()
        End Using
        Assert.Empty(op.lstTesti)
        Assert.Equal(New Integer() {9}, lstOrdini.ToArray)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Menu Riga > Zoom righe di offerte per articolo on an order's row: the zoom (ZOOMARTRIGHEOFF) lists the rows of the
  ''' article in the offers made out to the customer's lead, not those of another lead nor of another article.
  ''' </summary>
  <Fact>
  Public Sub ZoomRigheOfferte_RigheDellArticoloNelleOfferteDelLead()
    Prepara()
    Sql("DELETE FROM leads WHERE codditt = @p0 AND le_codlead IN (9481, 9482)", Ditta)
    Sql("DELETE FROM movoff WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testoff WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("INSERT INTO leads (codditt, le_codlead, le_conto, le_coddest, le_descr1) VALUES (@p0, 9481, @p1, 0, 'Lead 48'), (@p0, 9482, 0, 0, 'Altro lead 48')", Ditta, Cliente)
    For Each o As Object() In {New Object() {1, 9481, "OR48A"}, New Object() {2, 9482, "OR48A"}, New Object() {3, 9481, "OR48B"}}
      Sql("INSERT INTO testoff (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers, td_codlead) VALUES (@p0, '!', @p1, @p2, @p3, 1, @p4)", Ditta, Anno, Serie, o(0), o(1))
      Sql("INSERT INTO movoff (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga, mo_codart, mo_fase, mo_quant, mo_prezzo) VALUES (@p0, '!', @p1, @p2, @p3, 1, 1, @p4, 0, 5, 9)", Ditta, Anno, Serie, o(0), o(2))
    Next
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(New FRMORGSOR, host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.True(oCle.AggiungiRigaCorpo(False, "OR48A", 0, 0, 0, 0))
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("mo_numord")
          frm.tlbZoomRigheOff.PerformClick()
          Assert.Equal({"1"}, z.lstCodici.ToArray)
        End Using
        Assert.Empty(op.lstTesti)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Sql("DELETE FROM movoff WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
        Sql("DELETE FROM testoff WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
        Sql("DELETE FROM leads WHERE codditt = @p0 AND le_codlead IN (9481, 9482)", Ditta)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMORGSOR_F, 3 - Piede > Totali on a new order: the totals (Totale, Rimanenza) lie inside the foot's page, where the
  ''' operator sees them.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_F_PiedeTotali_NelPiede()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(New FRMORGSOR_F, host)
        ' the window at its designed size
        host.ClientSize = New Size(731, 475)
        frm.tsGsor.SelectedTabPage = frm.TabPage3
        Application.DoEvents()
        frm.cmdPiedeTotali.PerformClick()
        Application.DoEvents()
        Dim pnPiede As Control = frm.pnPage3
        For Each ed As Control In New Control() {frm.edTotale, frm.edResiduo}
          Dim rc As Rectangle = pnPiede.RectangleToClient(ed.RectangleToScreen(ed.ClientRectangle))
          Assert.True(pnPiede.ClientRectangle.Contains(rc), ed.Name & " " & rc.ToString & " " & pnPiede.ClientRectangle.ToString)
        Next
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMORGSOR_F: an order with no date of payment opened, 2 of its row's 5 pieces assigned and saved: the picking note is
  ''' made from it (CreaNota), not refused with the error of its automatic generation.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_F_SenzaDataPagamento_NotaDiPrelievo()
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_valuta, td_scorpo, td_magaz, td_codpaga, td_acuradi)" &
        " VALUES (@p0, 'R', @p1, @p2, 5, @p3, @p4, 0, 'N', @p5, @p5, 'D')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2), Cod)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 5, 1, 'OR48A', 'Articolo ordini 48', 'PZ', 0, @p3, 5, 10, 50, @p3, 'C')", Ditta, Anno, Serie, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMORGSOR_F, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "5"
        frm.tlbApri.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.Equal("", CStr(frm.edEt_datapag.Text))
        oCle.dttEC.Rows(0)!xxo_qtadaass = 2D
        frm.tlbSalva.PerformClick()
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("generazione automatica della Nota di prelievo"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Sql("DELETE FROM testprb WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
