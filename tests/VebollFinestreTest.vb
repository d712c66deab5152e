Imports Xunit

''' <summary>
''' 141 FRMVEBOLL and its versions and sub-windows in use (opened behind the purchase check, as RunChild does next): a row
''' typed in the grid, Salva from the rows' tab of FRMVEBOLL_T / _F, the kind of note of a DDT reopened, the instalments
''' typed by hand (FRMVEDTSC) and the zoom of the order rows to take (FRMORHLMO).
''' </summary>
Public Class VebollFinestreTest
  Private Const Serie As String = "H6"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 94600001
  Private Const Cod As Integer = 9461
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm"}, New String() {"movmag", "mm"}, New String() {"testmagc", "tm"}, New String() {"testord", "td"}, New String() {"movord", "mo"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (@p1, @p2)", Ditta, Cliente, Cliente + 1)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('VB46A', 'VB46D')", Ditta)
    Sql("DELETE FROM movdis WHERE codditt = @p0 AND md_coddb = 'VB46D'", Ditta)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>A customer paying at 30 days, an article, a warehouse, a DDT's causal and kind of note; the side panel off (NoWing).</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente finestre 46', @p3), (@p0, @p2, 'C', 'Altro cliente 46', @p3)", Ditta, Cliente, Cliente + 1, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VB46A', 'Articolo finestre 46', 'PZ', @p1, 'N')", Ditta, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 46')", Ditta, Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 46', -1, 1, 0, 0, 0, 'N', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'DDT finestre 46', @p1, @p1)", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (@p0, 'Pagamento 46', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", Cod)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>The window frm behind the purchase check on the DDTs of year Anno, series Serie, number lNum (0: New pressed, the head typed).</summary>
  Private Function Apri(ByVal frm As Form, ByRef host As Form, ByVal lNum As Integer) As Object
    Dim f As Object = ApriDietroLicenza(frm, host)
    f.cbTipoDoc.SelectedValue = "B"
    f.edAnnoDoc.Text = Anno.ToString
    f.edSerieDoc.Text = Serie
    f.edNumDoc.Text = lNum.ToString
    If lNum <> 0 Then
      f.tlbApri.PerformClick()
      Application.DoEvents()
      Return f
    End If
    f.tlbNuovo.PerformClick()
    Application.DoEvents()
    If TypeOf frm Is FRMVEBOLL Then
      Digita(f.edEt_conto, Cliente.ToString)
      For Each ed As Object In New Object() {f.edEt_tipobf, f.edEt_magaz, f.edEt_causale}
        Digita(ed, Cod.ToString)
      Next
      f.edEt_codpaga.Focus()
    Else
      ' The smaller versions show the warehouse and causal on other tabs: the head set as the window binds it.
      Dim dtrT As DataRow = f.oCleBoll.dttET.Rows(0)
      dtrT!et_conto = Cliente
      dtrT!et_tipobf = Cod
      dtrT!et_magaz = Cod
      dtrT!et_causale = Cod
    End If
    Application.DoEvents()
    Return f
  End Function

  ''' <summary>Types strText in column strColonna of the grid's new-item row, as a user who clicks it and types: the grid adds the row on the edit.</summary>
  Friend Shared Sub ScriviRigaNuova(ByVal grid As DataGridView, ByVal strColonna As String, ByVal strText As String)
    Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = strColonna OrElse c.DataPropertyName = strColonna)
    grid.CurrentCell = grid.Rows(grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.IsNewRow).Index).Cells(col.Index)
    grid.BeginEdit(True)
    Application.DoEvents()
    grid.EditingControl.Text = strText
    grid.NotifyCurrentCellDirty(True)
    Assert.True(grid.EndEdit())
  End Sub

  ''' <summary>A DDT of number 1 in the tables, of one row 2 x 10.5 (25.62 with its VAT), its instalments given by hand: 10 and 15.62.</summary>
  Private Sub DdtConRateAMano()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_totdoc, tm_ccambiati," &
        " tm_tippaga_1, tm_datsca_1, tm_impsca_1, tm_tippaga_2, tm_datsca_2, tm_impsca_2) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, @p5, @p5, @p5, @p5, 'N', 0, 25.62, 1, 2, @p6, 10, 2, @p7, 15.62)",
        Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod, New Date(Anno, 4, 15), New Date(Anno, 5, 15))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VB46A', 'Articolo finestre 46', 'PZ', @p3, @p3, 2, 10.5, 21, @p3, 'S')", Ditta, Anno, Serie, Cod)
  End Sub

  ''' <summary>
  ''' Runs fn on the dialog strNome once it shows (while the caller's click runs); any other window that shows modal
  ''' instead (not a message) is closed, so that a wrong window ends the click. The timer to start before the click.
  ''' </summary>
  Private Function AlDialogo(ByVal strNome As String, ByVal fn As Action(Of Object), ByVal lstAltre As List(Of String)) As Timer
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             If f.Name = strNome AndAlso f.Visible Then
                               tmr.Stop()
                               fn(f)
                               Exit For
                             ElseIf f.Modal AndAlso Not f.GetType.Name.Contains("MessageBox") Then
                               lstAltre.Add(f.Text)
                               f.Close()
                             End If
                           Next
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>
  ''' A row typed in FRMVEBOLL's grid (the article in the new-item row, then its quantity) takes the head's causal and
  ''' warehouse, as a row the program adds does.
  ''' </summary>
  <Fact>
  Public Sub RigaDigitata_PrendeCausaleEMagazzinoDellaTesta()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL, host, 0)
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        Application.DoEvents()
        ScriviRigaNuova(grid, "ec_codart", "VB46A")
        Assert.True(ScriviCella(grid, grid.CurrentCell.RowIndex, "ec_quant", "2"))
        frm.tsBoll.SelectedTabPageIndex = 0
        Application.DoEvents()
        Dim dtr As DataRow = Assert.Single(frm.oCleBoll.dttEC.Select())
        Assert.Equal("VB46A", CLN__STD.NTSCStr(dtr!ec_codart))
        Assert.Equal(Cod, CLN__STD.NTSCInt(dtr!ec_causale))
        Assert.Equal(Cod, CLN__STD.NTSCInt(dtr!ec_magaz))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMVEBOLL_T and FRMVEBOLL_F: Salva pressed while the rows' tab is shown goes on with the new DDT's save (it asks to
  ''' save it), as from the head's tab.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_SalvaDallaSchedaRighe_SalvaIlDocumento()
    For Each fNuova As Func(Of Form) In New Func(Of Form)() {Function() New FRMVEBOLL_T, Function() New FRMVEBOLL_F}
      Prepara()
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = Apri(fNuova(), host, 0)
          Assert.True(frm.oCleBoll.AggiungiRigaCorpo(False, "VB46A", 0, 0, 0, 0))
          frm.tsBoll.SelectedTabPageIndex = 1
          Application.DoEvents()
          frm.tlbSalva.PerformClick()
          Assert.Contains(op.lstTesti, Function(t) t.Contains("Salvo il documento?"))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>A DDT opened again shows its kind of note's description beside the code, as when the code is typed.</summary>
  <Fact>
  Public Sub Riaperto_TipoBollaConLaDescrizione()
    Prepara()
    DdtConRateAMano()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL, host, 1)
        Assert.Equal(Cod, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_tipobf))
        Assert.Equal("DDT finestre 46", CStr(frm.lbXx_tipobf.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A DDT whose instalments were typed by hand (10 and 15.62 of 25.62), opened again: Modifica scadenze shows them in
  ''' FRMVEDTSC as they were, not computed again from the payment (one instalment of 25.62).
  ''' </summary>
  <Fact>
  Public Sub RateAMano_RestanoRiaprendoLeScadenze()
    Prepara()
    DdtConRateAMano()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstAltre As New List(Of String)
    Dim aRate() As Decimal = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL, host, 1)
        Using tmr As Timer = AlDialogo("FRMVEDTSC", Sub(f)
                                                      aRate = New Decimal() {CLN__STD.NTSCDec(f.edEt_impsca_1.Text), CLN__STD.NTSCDec(f.edEt_impsca_2.Text)}
                                                      f.cmdAnnulla.PerformClick()
                                                    End Sub, lstAltre)
          frm.cmdModifScad.PerformClick()
        End Using
        Assert.Equal(New Decimal() {10D, 15.62D}, aRate)
        Assert.Equal(15.62D, CLN__STD.NTSCDec(frm.oCleBoll.dttET.Rows(0)!et_impsca_2))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona righe d'ordine on a new DDT: the zoom of the order rows to take (ZOOMMOVORD) is FRMORHLMO, listing the
  ''' open rows of the DDT's customer only; 2 of the row taken, confirmed, come in as a row of the DDT tied to the order.
  ''' </summary>
  <Fact>
  Public Sub SelezionaRigheOrdine_ZoomDelleRigheDaEvadere()
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas, td_valuta, td_scorpo, td_tipobf, td_magaz, td_codpaga)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 'C', 0, 'N', @p5, @p5, @p5), (@p0, 'R', @p1, @p2, 2, @p6, @p4, 'C', 0, 'N', @p5, @p5, @p5)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod, Cliente + 1)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'VB46A', 'Articolo finestre 46', 'PZ', 0, @p3, 4, 10.5, 42, @p3, 1, 0, 'C'), (@p0, 'R', @p1, @p2, 2, 1, 'VB46A', 'Articolo finestre 46', 'PZ', 0, @p3, 3, 8, 24, @p3, 0, 0, 'C')", Ditta, Anno, Serie, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstAltre As New List(Of String)
    Dim nRighe As Integer = -1
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL, host, 0)
        Using tmr As Timer = AlDialogo("FRMORHLMO", Sub(f)
                                                      Dim dtt As DataTable = f.dsHlmo.Tables("MOVORD")
                                                      nRighe = dtt.Rows.Count
                                                      dtt.Rows(0)!xx_quadaeva = 2D
                                                      f.cmdConferma.PerformClick()
                                                    End Sub, lstAltre)
          frm.tlbSelRigheOrdini.PerformClick()
        End Using
        Assert.Empty(lstAltre)
        Assert.Empty(op.lstTesti)
        Assert.Equal(1, nRighe)
        Dim dtr As DataRow = Assert.Single(frm.oCleBoll.dttEC.Select("ec_codart <> ''"))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtr!ec_quant))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_ornum))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_orriga))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona righe progetto on a new DDT reads its causal's link to a project (tabcaum tb_flimpiant) and goes on
  ''' to the zoom of the project rows (ZOOMRIGHEPROGETTO) with no error box on the way. That zoom has no list of its own yet
  ''' (NTSZOOM takes its name for a table): its own box, that it is not available, is the only one let through.
  ''' </summary>
  <Fact>
  Public Sub SelezionaRigheProgetto_CausaleLettaSenzaErrori()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL, host, 0)
        Using z As New SceltaDaZoom("ivm_id")
          frm.tlbSelRigheProj.PerformClick()
          Application.DoEvents()
        End Using
        Assert.Empty(op.lstTesti.Where(Function(t) Not t.StartsWith("Zoom ZOOMRIGHEPROGETTO ")))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMVEBOLL_F, Rettifica totale documento on a DDT of 25.62 (2 x 10.5 at 22%): "Diminuisca di" 1.22 takes the amount
  ''' typed off the total, so the row's price comes down (the box of the percentage, left empty, would leave it as it is).
  ''' </summary>
  <Fact>
  Public Sub AltraVersione_RettificaDiminuiscaDi_TogliLImporto()
    Prepara()
    DdtConRateAMano()
    Sql("UPDATE movmag SET mm_controp = @p3, mm_perqta = 1 WHERE codditt = @p0 AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie, Cliente)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstAltre As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL_F, host, 1)
        Using tmr As Timer = AlDialogo("FRMVERTTD", Sub(f)
                                                      f.opDiminuiscaDi.Checked = True
                                                      f.edDiminuiscaDi.Text = "1,22"
                                                      f.cmdOk.PerformClick()
                                                    End Sub, lstAltre)
          frm.tlbRettificaTotdoc.PerformClick()
        End Using
        Assert.Empty(lstAltre)
        Assert.True(CLN__STD.NTSCDec(frm.oCleBoll.dttEC.Rows(0)!ec_prezzo) < 10.5D)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' FRMVEBOLL_T, Inserisci righe da figli di DB on a new DDT: the bill VB46D (2 of VB46A each) typed in FRMVESEAR for 3
  ''' and Annulla pressed adds no row; typed again and confirmed, it adds VB46A for 6.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_RigheDaFigliDB_SoloSeConfermate()
    Prepara()
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_coddb) VALUES (@p0, 'VB46D', 'Distinta finestre 46', 'PZ', @p1, 'N', 'VB46D')", Ditta, Cod)
    Sql("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant) VALUES (@p0, 'VB46D', 1, 'VB46A', 2)", Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstAltre As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(New FRMVEBOLL_T, host, 0)
        For Each bConferma As Boolean In New Boolean() {False, True}
          Using tmr As Timer = AlDialogo("FRMVESEAR", Sub(f)
                                                        f.edCodart.Text = "VB46D"
                                                        f.edColli.Text = "3"
                                                        If bConferma Then f.cmdOk.PerformClick() Else f.cmdAnnulla.PerformClick()
                                                      End Sub, lstAltre)
            frm.tlbInsRigheDaFigliDB.PerformClick()
          End Using
          Dim aRighe() As DataRow = frm.oCleBoll.dttEC.Select("ec_codart = 'VB46A'")
          Assert.Equal(If(bConferma, 1, 0), aRighe.Length)
        Next
        Assert.Equal(6D, CLN__STD.NTSCDec(frm.oCleBoll.dttEC.Select("ec_codart = 'VB46A'")(0)!ec_quant))
        Assert.Empty(lstAltre)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
