Imports Xunit

''' <summary>
''' 141: the sales documents window FRMVEBOLL (BNVEBOLL) on CLEVEBOLL/CLDVEBOLL (500 CLEMGDOCU).
''' Its modules (sales, 36/4096) are not in the licence, so it is opened behind the purchase check
''' as RunChild does next (ApriDietroLicenza), on its home panel (type, year, series): a new DDT saved,
''' opened again and deleted, the list of documents and its checked date range.
''' </summary>
Public Class VebollFormTest
  Private Const Serie As String = "W"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95700001
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (@p1, @p2)", Ditta, Cliente, Cliente + 3)
    Sql("DELETE FROM destdiv WHERE codditt = @p0 AND dd_conto IN (@p1, @p2)", Ditta, Cliente, Cliente + 3)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('VEB570A', 'VEB570B')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9572")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9571", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9571")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9571", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9571")
    Sql("DELETE FROM tabcage WHERE codditt = @p0 AND tb_codcage = 8298", Ditta)
    Sql("DELETE FROM listini WHERE codditt = @p0 AND lc_codart IN ('VEB570A', 'VEB570B')", Ditta)
    Sql("DELETE FROM sconti WHERE codditt = @p0 AND so_codart IN ('VEB570A', 'VEB570B')", Ditta)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM tabesco WHERE codditt = @p0 AND tb_codesco = 9570", Ditta)
    Sql("DELETE FROM priana2 WHERE codditt = @p0 AND pa2_progr = 9570", Ditta)
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9572, 22)")
    ' A customer with payment terms and price list 1; the articles priced there, the second discounted for the customer.
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_listino) VALUES (@p0, @p1, 'C', 'Cliente documenti 570', 9571, 1)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES (@p0, 'VEB570A', 'Articolo A', 'PZ', 9572, 'N', 95700002)", Ditta)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES (@p0, 'VEB570B', 'Articolo B', 'PZ', 9572, 'N', 95700002)", Ditta)
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "(@p0, 'VEB570A', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 10.5, 'N', 0, ' '), (@p0, 'VEB570B', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 8, 'N', 0, ' ')", Ditta)
    Sql("INSERT INTO sconti (codditt, so_codart, so_clscar, so_conto, so_clscan, so_coddest, so_codtpro, so_fase, so_unmis, so_daquant, so_aquant, so_scont1, so_scont2, so_scont3, so_scont4, so_scont5, so_scont6) VALUES " &
        "(@p0, 'VEB570B', 0, @p1, 0, 0, 0, 0, ' ', 0, 0, 50, 0, 0, 0, 0, 0)", Ditta, Cliente)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9571, 'Magazzino 570')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9571, 'Vendita 570', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9571, 'DDT 570', 9571, 9571)", Ditta)
    ' Paid at 30 days.
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (9571, 'Pagamento 570', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')")
  End Sub

  ''' <summary>The window opened behind the purchase check, on the home panel for DDTs of year Anno, series Serie.</summary>
  Private Function Apri(ByRef host As Form, Optional ByVal frmNuova As Form = Nothing) As Object
    Dim frm As Object = ApriDietroLicenza(If(frmNuova, New FRMVEBOLL), host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    Return frm
  End Function

  ''' <summary>
  ''' The home panel's search (RicercaDoc, through the entity's ZoomSelezioneDocumenti): the DDT of
  ''' the series made here is listed with its account's name.
  ''' </summary>
  <Fact>
  Public Sub Ricerca_ElencaIlDdtDellaSerie()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 40.26)",
        Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        Assert.True(frm.RicercaDoc())
        Dim dtt As DataTable = frm.dsSedo.Tables("SEDOC")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(Cliente, CLN__STD.NTSCInt(dtt.Rows(0)!tm_conto))
        Assert.Equal("Cliente documenti 570", CLN__STD.NTSCStr(dtt.Rows(0)!xx_conto))
        Assert.Equal("N", CLN__STD.NTSCStr(dtt.Rows(0)!xx_selzoom))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Closed from its home panel, the window validates its active control only, as Windows Forms does: the handlers of
  ''' the head's fields, with no document loaded, don't run (the currency's failed on the empty head).
  ''' </summary>
  <Fact>
  Public Sub Chiudi_DallaPaginaIniziale_NessunErrore()
    Dim host As Form = Nothing
    Dim lstErrori As New List(Of Exception)
    Dim hErrore As New Threading.ThreadExceptionEventHandler(Sub(s, e) lstErrori.Add(e.Exception))
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      AddHandler Application.ThreadException, hErrore
      Try
        ChiudiForm(frm, host)
      Finally
        RemoveHandler Application.ThreadException, hErrore
      End Try
    End Using
    Assert.Empty(lstErrori)
  End Sub

  ''' <summary>The type chosen is the one the window shows when opened again (saved on closing and read back by the key of its folder).</summary>
  <Fact>
  Public Sub Riapri_MostraLUltimoTipoScelto()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      ChiudiForm(Apri(host), host)
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
      Try
        Assert.Equal("B", frm.cbTipoDoc.SelectedValue)
      Finally
        ChiudiForm(frm, host)
        NuovoMenu(NuovaApp()).ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1", CLE__APP.DBTIPO.DBPRC, "BNVEBOLL", "Recent")
        NuovoMenu(NuovaApp()).ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BNVEBOLL")
      End Try
    End Using
  End Sub

  ''' <summary>A search from a date after the end date is refused: the dates go back to the whole year and nothing is searched.</summary>
  <Fact>
  Public Sub Ricerca_DataInizialeOltreLaFinale_Rifiutata()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        frm.edDataDa.TextData = New Date(Anno, 6, 1)
        frm.edDataA.TextData = New Date(Anno, 5, 1)
        Assert.False(frm.RicercaDoc())
        Assert.Equal(New Date(Anno, 1, 1), CLN__STD.NTSCDate(frm.edDataDa.Text))
        Assert.Equal(New Date(2099, 12, 31), CLN__STD.NTSCDate(frm.edDataA.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Apri of a DDT of 100 rows made here: its rows (bussp_bsveboll_aprimovmag, which computes each row's record once) come
  ''' back in a few seconds.
  ''' </summary>
  <Fact>
  Public Sub Apri_DdtDiCentoRighe_InPochiSecondi()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_scorpo, tm_valuta) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 'N', 0)",
        Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_stasino) SELECT @p0, 'B', @p1, @p2, 1, g, 'VEB570A', 'Articolo A', 1, 10.5, 10.5, 'S' FROM generate_series(1, 100) g",
        Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        frm.edNumDoc.Text = "1"
        Dim sw As Stopwatch = Stopwatch.StartNew()
        frm.tlbApri.PerformClick()
        Assert.Equal(100, frm.oCleBoll.dttEC.Rows.Count)
        Assert.InRange(sw.Elapsed.TotalSeconds, 0, 10)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Stampa a video of a DDT picked in the home panel's list: its layout BSVEBOLL.RPT prints the
  ''' document's rows with the customer's name and the document's date as the program writes it (dd/MM/yyyy).
  ''' </summary>
  <Fact>
  Public Sub StampaVideo_DdtDellaLista_StampaLeRigheColClienteELaData()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_tipobf, tm_scorpo, tm_valuta, tm_przstp) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 21, 9571, 'N', 0, 1)",
        Ditta, Anno, Serie, Cliente, New Date(Anno, 11, 10))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_stasino) VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VEB570A', 'Articolo A', 2, 10.5, 21, 'S')",
        Ditta, Anno, Serie)
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSVEBOLL.RPT"), IO.Path.Combine(strRpt, "BSVEBOLL.RPT"), True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim frmPreview As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        Assert.True(frm.RicercaDoc())
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Dim strTesto As String = CStr(CObj(frmPreview.Controls("oView")).PageText)
        Assert.Contains("BSVEBOLL.RPT", strTesto)
        Assert.Contains("Rows of movmag: 1", strTesto)
        Assert.Contains("1 | VEB570A | Articolo A", strTesto)
        Assert.Contains("Cliente documenti 570", strTesto)
        Assert.Contains("10/11/" & Anno, strTesto)
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' New (the number from the numerator), the head and two rows set as the window binds them to the
  ''' entity, Save: the DDT is in testmag with its total. Its number typed on the home panel and Open:
  ''' head and rows are back in the entity; its first row deleted from the toolbar; Delete (confirmed): testmag and movmag hold nothing of it.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_DdtDiDueRighe_SalvatoRiapertoCancellato()
    SalvaRiapriCancella(Function() New FRMVEBOLL)
  End Sub

  ''' <summary>
  ''' The other versions of the window, FRMVEBOLL_T and FRMVEBOLL_F (no menu row; /X:class opens them):
  ''' a DDT saved in one, opened again by its number and deleted there.
  ''' </summary>
  <Fact>
  Public Sub AltreVersioni_DdtSalvatoRiapertoCancellato()
    SalvaRiapriCancella(Function() New FRMVEBOLL_T)
    SalvaRiapriCancella(Function() New FRMVEBOLL_F)
  End Sub

  Private Sub SalvaRiapriCancella(ByVal fNuova As Func(Of Form))
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        ' The side panel of the customer and article (FRM__WING) is turned off, as the option NoWing does.
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = Apri(host, fNuova())
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.Equal(1, oCle.dttET.Rows.Count)
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_numdoc))
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9571
        oCle.dttET.Rows(0)!et_causale = 9571
        oCle.dttET.Rows(0)!et_tipobf = 9571
        ' The customer's payment terms and price list came with the account.
        Assert.Equal(9571, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codpaga))
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_listino))
        ' Two rows typed by article code only, then their quantities.
        For Each r As Object() In New Object()() {New Object() {"VEB570A", 2D}, New Object() {"VEB570B", 3D}}
          Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
          Dim n As Integer = oCle.dttEC.Rows.Count - 1
          oCle.dttEC.Rows(n)!ec_codart = r(0)
          oCle.dttEC.Rows(n)!ec_quant = r(1)
          Assert.True(oCle.RecordSalva(n, False, Nothing))
        Next
        Assert.Equal("Articolo B", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_descr))
        Assert.Equal(8D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_prezzo))
        Assert.Equal(50D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_scont1))
        Assert.Equal(9572, CLN__STD.NTSCInt(oCle.dttEC.Rows(1)!ec_codiva))
        ' The window's totals, from the entity's (33 and its VAT).
        Assert.Equal(40.26D, CLN__STD.NTSCDec(frm.edTotale.Text))
        frm.tlbSalva.PerformClick()
        ' A new DDT is no pro-forma: its save doesn't warn that the flag is taken off.
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("Proforma"))
        Dim strChiave As String = " WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2"
        ' Without an activation key the licence's expiry check refuses the new document; behind it
        ' (as CrgsofTest saves) the entity computes the instalments as its save does after the check,
        ' and the data class writes the document as the screen's entity handed it over.
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_totdoc FROM testmag" & strChiave, CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
        Assert.True(oCle.CalcolaScadenzeStandard(False))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        ' The window back on its home panel, as after its own save (the document no longer new).
        frm.SetStato(0, False)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_totdoc, tm_datdoc, tm_datsca_1, tm_impsca_1 FROM testmag" & strChiave, CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(40.26D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_totdoc))
        ' Its due date computed on saving and kept: the whole at 30 days.
        Assert.Equal(CLN__STD.NTSCDate(dtt.Rows(0)!tm_datdoc).AddMonths(1), CLN__STD.NTSCDate(dtt.Rows(0)!tm_datsca_1))
        Assert.Equal(40.26D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_impsca_1))
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        oCle = frm.oCleBoll
        Assert.Equal(Cliente, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_conto))
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        Assert.Equal("VEB570B", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_codart))
        ' Cancella riga on the first row of the grid: that row alone goes, with no error, and the totals follow.
        frm.tsBoll.SelectedTabPageIndex = 1
        frm.grRighe.Focus()
        frm.grvRighe.FocusedRowHandle = 0
        Application.DoEvents()
        Dim nMsg As Integer = op.lstTesti.Count
        frm.tlbRecordCancella.PerformClick()
        Assert.Equal("VEB570B", CLN__STD.NTSCStr(Assert.Single(oCle.dttEC.Select())!ec_codart))
        Assert.Equal(14.64D, CLN__STD.NTSCDec(frm.edTotale.Text))
        Assert.Equal("Confermi la cancellazione della riga?", Assert.Single(op.lstTesti.Skip(nMsg)))
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmag" & strChiave, CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT mm_numdoc FROM movmag" & strChiave.Replace("tm_", "mm_"), CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A row the program adds to a new DDT (AggiungiRigaCorpo) before the rows page is shown is the grid's
  ''' first row, not its new-item line: the rows grid's handlers read its cells and log no error.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_RigaAggiuntaDalProgramma_GrigliaSenzaErrori()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = Apri(host, New FRMVEBOLL_T)
        frm.tlbNuovo.PerformClick()
        Dim strLog As String = CLN__STD.NTSCStr(frm.oApp.ErrorLogFile)
        Dim nPrima As Long = If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0L)
        Assert.True(frm.oCleBoll.AggiungiRigaCorpo(False, "VEB570A", 0, 0, 0, 0))
        Application.DoEvents()
        Assert.Equal(1, frm.oCleBoll.dttEC.Rows.Count)
        Assert.Equal(nPrima, If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0L))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona Ordini on a new DDT: the orders' zoom (ZOOMTESTORD) lists the open orders of the DDT's customer only;
  ''' the one picked comes in as the entity's ImportaOrdini makes its rows (article, quantity, price, the order's row),
  ''' with no message. The empty new row the screen starts then is no row: leaving it or Salva checks none, and the DDT
  ''' keeps the order's row only.
  ''' </summary>
  <Fact>
  Public Sub SelezionaOrdini_OrdineDelCliente_RigheNelDdt()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdtConOrdini(host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Using z As New SceltaDaZoom("td_numord", "1")
          frm.tlbSelOrdini.PerformClick()
          Assert.Equal(New String() {"1"}, z.lstCodici.ToArray)
        End Using
        ' The 3 left of the order's row, taking it.
        Dim dtr As DataRow = oCle.dttEC.Rows(0)
        Assert.Equal("VEB570A", CLN__STD.NTSCStr(dtr!ec_codart))
        Assert.Equal(3D, CLN__STD.NTSCDec(dtr!ec_quant))
        Assert.Equal(10.5D, CLN__STD.NTSCDec(dtr!ec_prezzo))
        Assert.Equal("R", CLN__STD.NTSCStr(dtr!ec_ortipo))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_ornum))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_orriga))
        Assert.Empty(op.lstTesti)
        ' A click on the "3 - Piede" tab, then on "1 - Testata", leaves the rows' page: its untouched new row goes first, and
        ' the row saved is the imported one.
        For Each nPagina As Integer In New Integer() {1, 2, 1, 0}
          CliccaScheda(frm.tsBoll, nPagina)
          Assert.Equal(nPagina, CInt(frm.tsBoll.SelectedTabPageIndex))
        Next
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("indicare il codice articolo"))
        ' Salva from the head checks no empty new row the import left (it goes on to the licence's expiry check, which
        ' refuses the new document without a key); on the rows page leaving such a row checks nothing either.
        frm.tlbSalva.PerformClick()
        Assert.Same(dtr, Assert.Single(oCle.dttEC.Select()))
        frm.tsBoll.SelectedTabPageIndex = 1
        frm.grRighe.Focus()
        frm.grvRighe.NTSNuovo("")
        frm.grvRighe.FocusedRowHandle = 0
        Application.DoEvents()
        Assert.Single(oCle.dttEC.Select())
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("indicare il codice articolo"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona Ordini (Ctrl+F3) on the rows' page: the order's row comes in and the screen starts an empty row in the grid,
  ''' which has the focus; a click on "3 - Piede" changes the page with no message (the grid's leave saved the empty row:
  ''' "indicare il codice articolo").
  ''' </summary>
  <Fact>
  Public Sub SelezionaOrdini_DalCorpo_PiedeSenzaMessaggio()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdtConOrdini(host)
        CliccaScheda(frm.tsBoll, 1)
        Using z As New SceltaDaZoom("td_numord", "1")
          PremiTasto(CType(frm, Control), Keys.Control Or Keys.F3)
        End Using
        Assert.Equal(2, CInt(frm.oCleBoll.dttEC.Rows.Count))
        Assert.True(CBool(frm.grRighe.Focused))
        CliccaScheda(frm.tsBoll, 2)
        Assert.Equal(2, CInt(frm.tsBoll.SelectedTabPageIndex))
        Assert.Empty(op.lstTesti)
        Assert.Equal("VEB570A", CLN__STD.NTSCStr(Assert.Single(DirectCast(frm.oCleBoll.dttEC, DataTable).Select())!ec_codart))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona Ordini (Ctrl+F3) on a new DDT with nothing typed: every open order is listed; the one picked gives the head
  ''' its customer and kind, the kind its causal and warehouse, and the order's row comes in with no message. On the next
  ''' new DDT the kind typed in its box gives the head the kind's causal and warehouse.
  ''' </summary>
  <Fact>
  Public Sub SelezionaOrdini_NuovoDdtSenzaTestata_CausaleDalTipo()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdtConOrdini(host, False)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Using z As New SceltaDaZoom("td_numord", "1")
          PremiTasto(CType(frm, Control), Keys.Control Or Keys.F3)
          Assert.Contains("2", z.lstCodici)
        End Using
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
        Dim dtrT As DataRow = oCle.dttET.Rows(0)
        Assert.Equal(New Integer() {Cliente, 9571, 9571}, New Integer() {CLN__STD.NTSCInt(dtrT!et_conto), CLN__STD.NTSCInt(dtrT!et_tipobf), CLN__STD.NTSCInt(dtrT!et_causale)})
        Assert.Equal("VEB570A", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttEC.Rows(0)!ec_ornum))
        frm.tlbRipristina.PerformClick()
        frm.tlbNuovo.PerformClick()
        dtrT = frm.oCleBoll.dttET.Rows(0)
        Digita(frm.edEt_tipobf, "9571")
        frm.edEt_conto.Focus()
        Application.DoEvents()
        Assert.Equal(New Integer() {9571, 9571, 9571}, New Integer() {CLN__STD.NTSCInt(dtrT!et_tipobf), CLN__STD.NTSCInt(dtrT!et_causale), CLN__STD.NTSCInt(dtrT!et_magaz)})
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DDT 1 made here (row 1: 1 of VEB570A at 10,50; row 2: 1 of VEB570B at 8), opened: the quantity of row 1, the row
  ''' focused as the grid fills, typed 2 in its cell and Salva clicked: the row is valued again (21,00) and saved so, with
  ''' the goods total (29,00).
  ''' </summary>
  <Fact>
  Public Sub Apri_PrimaRigaCambiata_RivalutataESalvata()
    Prepara()
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 9571, 9571, 9571, 'N', 0, 'N', 'N', 'N', 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino) VALUES " &
        "(@p0, 'B', @p1, @p2, 1, 1, 'VEB570A', 'Articolo A', 'PZ', 9571, 9571, 1, 10.5, 10.5, 9572, 'S'), (@p0, 'B', @p1, @p2, 1, 2, 'VEB570B', 'Articolo B', 'PZ', 9571, 9571, 1, 8, 8, 9572, 'S')",
        Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        CliccaScheda(frm.tsBoll, 1)
        Dim grid As DataGridView = frm.grRighe
        Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_quant")
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(col.Index, 0, False)
        Clicca(grid, rc.Left + rc.Width \ 2, rc.Top + rc.Height \ 2)
        grid.BeginEdit(True)
        Application.DoEvents()
        Digita(grid.EditingControl, "2")
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mm_quant, mm_valore, tm_totmerce FROM movmag INNER JOIN testmag ON testmag.codditt = movmag.codditt AND tm_tipork = mm_tipork AND tm_anno = mm_anno AND tm_serie = mm_serie AND tm_numdoc = mm_numdoc" &
                                                     " WHERE movmag.codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2 AND mm_riga = 1", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(New Decimal() {2D, 21D, 29D}, New Decimal() {CLN__STD.NTSCDec(dtt.Rows(0)!mm_quant), CLN__STD.NTSCDec(dtt.Rows(0)!mm_valore), CLN__STD.NTSCDec(dtt.Rows(0)!tm_totmerce)})
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The toolbar of the window just opened: its items, whose pictures (BNImages) are blank placeholders, show their
  ''' captions, as an item with no picture does (they were black squares with no caption).
  ''' </summary>
  <Fact>
  Public Sub Barra_VociConLaDidascalia()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
      Try
        Dim voci As List(Of ToolStripItem) = DirectCast(frm.barDockControlTop, Control).Controls.OfType(Of ToolStrip).Single.Items.Cast(Of ToolStripItem).Where(Function(it) Not TypeOf it Is ToolStripSeparator AndAlso it.Available).ToList
        Assert.Contains(voci, Function(it) it.Text = "Nuovo")
        Assert.Equal(voci.Select(Function(it) it.Text), voci.Where(Function(it) it.DisplayStyle = ToolStripItemDisplayStyle.Text).Select(Function(it) it.Text))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>Two orders (the customer's, another's) and a new DDT of the customer, its head set (unless not bTestata), on the window without the wing.</summary>
  Private Function NuovoDdtConOrdini(ByRef host As Form, Optional ByVal bTestata As Boolean = True) As Object
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas, td_valuta, td_scorpo, td_tipobf, td_magaz, td_codpaga)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 'C', 0, 'N', 9571, 9571, 9571), (@p0, 'R', @p1, @p2, 2, 95700009, @p4, 'C', 0, 'N', 9571, 9571, 9571)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'VEB570A', 'Articolo A', 'PZ', 0, 9571, 4, 10.5, 42, 9572, 1, 0, 'C'), (@p0, 'R', @p1, @p2, 2, 1, 'VEB570B', 'Articolo B', 'PZ', 0, 9571, 3, 8, 24, 9572, 0, 0, 'C')", Ditta, Anno, Serie)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Dim frm As Object = Apri(host)
    frm.tlbNuovo.PerformClick()
    If Not bTestata Then Return frm
    Dim oCle As CLEVEBOLL = frm.oCleBoll
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_magaz = 9571
    oCle.dttET.Rows(0)!et_causale = 9571
    oCle.dttET.Rows(0)!et_tipobf = 9571
    Return frm
  End Function

  ''' <summary>
  ''' A DDT made by SQL, opened, and on its "3 - Piede" page Modifica scadenze and Castelletti opened and left with Annulla:
  ''' nothing typed is no change, so Ripristina asks nothing.
  ''' </summary>
  <Fact>
  Public Sub Apri_FinestreDelPiedeAnnullate_RipristinaNonChiede()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_causale, tm_magaz, tm_codpaga, tm_scorpo, tm_valuta, tm_totdoc, tm_flcont, tm_flprov)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 9571, 9571, 9571, 'N', 0, 21, 'N', 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_stasino) VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VEB570A', 'Articolo A', 2, 10.5, 21, 'S')",
        Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = Apri(host)
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        CliccaScheda(frm.tsBoll, 2)
        For Each c As Object() In New Object()() {New Object() {frm.cmdModifScad, "FRMVEDTSC"}, New Object() {frm.cmdCastelletti, "FRMVECAST"}}
          Dim strVista As String = ""
          Dim tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = CStr(c(1)) AndAlso f.Visible Then
                                     tmr.Stop()
                                     strVista = f.Name
                                     CObj(f).cmdAnnulla.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          Clicca(c(0), 10)
          tmr.Dispose()
          Assert.Equal(CStr(c(1)), strVista)
        Next
        frm.tlbRipristina.PerformClick()
        Assert.Empty(op.lstTesti)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>Clicks the header of page nPagina (of all the control's pages) with the left button, as the window system sends it.</summary>
  Private Sub CliccaScheda(ByVal tab As DevExpress.XtraTab.XtraTabControl, ByVal nPagina As Integer)
    DirectCast(tab.TopLevelControl, Form).Activate()
    Dim rc As Rectangle = DirectCast(tab, TabControl).GetTabRect(DirectCast(tab, TabControl).TabPages.IndexOf(tab.TabPages(nPagina)))
    Dim lp As New IntPtr((rc.Top + rc.Height \ 2) << 16 Or (rc.Left + rc.Width \ 2))
    Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    For Each m As Message In New Message() {Message.Create(tab.Handle, &H201, New IntPtr(1), lp), Message.Create(tab.Handle, &H202, IntPtr.Zero, lp)}
      mi.Invoke(tab, New Object() {m})
      Application.DoEvents()
    Next
  End Sub

  ''' <summary>DDT 1 of agent 8298 (made here, the side panel off) opened in window frmNuova: the window, its head's page of ctl brought forward.</summary>
  Private Function ApriDdtDiAgente(ByRef host As Form, ByVal frmNuova As Form, ByVal strCtl As String) As Object
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES (@p0, 8298, 'Agente 8298')", Ditta)
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma, tm_codagen, tm_codagen2)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 9571, 9571, 9571, 'N', 0, 'N', 'N', 'N', 0, 'N', 8298, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Dim frm As Object = Apri(host, frmNuova)
    frm.edNumDoc.Text = "1"
    frm.tlbApri.PerformClick()
    Dim ctl As Control = frm.Controls.Find(strCtl, True)(0)
    For i As Integer = 0 To DirectCast(frm.tsBoll, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
      If DirectCast(frm.tsBoll, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(ctl) Then CliccaScheda(frm.tsBoll, i)
    Next
    Return frm
  End Function

  ''' <summary>DDT 1 opened, Agente 2 8299 typed (no such agent): the window says so and the document keeps no second agent.</summary>
  <Fact>
  Public Sub Apri_AgenteInesistente_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDdtDiAgente(host, New FRMVEBOLL, "edEt_codagen2")
        Digita(frm.edEt_codagen2, "8299")
        frm.edEt_codagen.Focus()
        Application.DoEvents()
        Assert.Contains(op.lstTesti, Function(m) m.Contains("8299"))
        Assert.Equal(0, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_codagen2))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>DDT 1 of agent 8298 opened in FRMVEBOLL, FRMVEBOLL_T and FRMVEBOLL_F: the agent's name shows beside its code.</summary>
  <Fact>
  Public Sub Apri_AgenteColNome()
    For Each fNuova As Func(Of Form) In New Func(Of Form)() {Function() New FRMVEBOLL, Function() New FRMVEBOLL_T, Function() New FRMVEBOLL_F}
      Prepara()
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = ApriDdtDiAgente(host, fNuova(), "edEt_codagen")
          Assert.Equal("Agente 8298", CStr(frm.lbXx_codagen.Text))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>
  ''' DDT 1 (made here, its destination account lContodest, its destination nCoddest; the customer has destinations 1 and 2,
  ''' customer Cliente + 3 destination 5): the window on its home panel.
  ''' </summary>
  Private Function ApriDdtDestinazione(ByRef host As Form, ByVal lContodest As Integer, ByVal nCoddest As Integer) As Object
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Destinatario 570')", Ditta, Cliente + 3)
    Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES (@p0, @p1, 1, 'Deposito 1'), (@p0, @p1, 2, 'Deposito 2'), (@p0, @p2, 5, 'Deposito 5')",
        Ditta, Cliente, Cliente + 3)
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma, tm_contodest, tm_coddest)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 9571, 9571, 9571, 'N', 0, 'N', 'N', 'N', 0, 'N', @p5, @p6)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), lContodest, nCoddest)
    Return Apri(host)
  End Function

  ''' <summary>The DDT 1 of the home panel opened, the head's page of Destinazione brought forward.</summary>
  Private Sub ApriDdt1(ByVal frm As Object)
    frm.edNumDoc.Text = "1"
    frm.tlbApri.PerformClick()
    For i As Integer = 0 To DirectCast(frm.tsBoll, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
      If DirectCast(frm.tsBoll, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(frm.edEt_coddest) Then CliccaScheda(frm.tsBoll, i)
    Next
  End Sub

  ''' <summary>
  ''' DDT 1 to customer Cliente + 3's goods (Conto destinazione), opened: Destinazione 5, one of that customer's (its zoom lists
  ''' them), is taken; then 1, the document customer's only, is refused with a message and the field keeps 5.
  ''' </summary>
  <Fact>
  Public Sub Destinazione_DelContoDestinazione_Presa()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDdtDestinazione(host, Cliente + 3, 0)
        ApriDdt1(frm)
        For Each strCod As String In New String() {"5", "1"}
          Digita(frm.edEt_coddest, strCod)
          PremiTasto(frm.edEt_coddest, Keys.Tab)
        Next
        Assert.True(5 = CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_coddest), String.Join(" | ", op.lstTesti))
        Assert.Equal(1, op.lstTesti.Where(Function(t) t.Contains("Destinazione inesistente")).Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DDT 1 to the customer's destination 1: the list of the home panel, searched by the customer typed, gives the destination's
  ''' name (Descr. destin.); opened, Destinazione 2 typed shows its name beside it.
  ''' </summary>
  <Fact>
  Public Sub Destinazione_NomeNellaListaEDigitata()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDdtDestinazione(host, Cliente, 1)
        Digita(frm.edConto, Cliente.ToString)
        PremiTasto(frm.edConto, Keys.Tab)
        Assert.Equal("Deposito 1", CLN__STD.NTSCStr(Assert.Single(frm.dsSedo.Tables("SEDOC").Rows)!xx_destin))
        ApriDdt1(frm)
        Digita(frm.edEt_coddest, "2")
        PremiTasto(frm.edEt_coddest, Keys.Tab)
        Assert.Equal("Deposito 2", CStr(frm.lbXx_coddest.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DDT 1 saved with no destination account (tm_contodest 0, so the customer's destination 1) and with a job, a model and a second
  ''' warehouse: the list of the home panel, searched by the customer typed, shows the name of each code in its column.
  ''' </summary>
  <Fact>
  Public Sub Ricerca_NomiDeiCodiciNellaLista()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim pulisciCodici As Action = Sub()
                                    Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme = @p1", Ditta, 95701)
                                    Sql("DELETE FROM modellidoc WHERE codditt = @p0 AND md_codice = @p1", Ditta, "MOD570")
                                    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", Ditta, 9573)
                                  End Sub
    Using op As New OperatoreCheRisponde
      Try
        pulisciCodici()
        Sql("INSERT INTO commess (codditt, co_comme, co_descr1) VALUES (@p0, @p1, @p2)", Ditta, 95701, "Commessa 570")
        Sql("INSERT INTO modellidoc (codditt, md_codice, md_descr) VALUES (@p0, @p1, @p2)", Ditta, "MOD570", "Modello 570")
        Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, @p2)", Ditta, 9573, "Magazzino 2 570")
        frm = ApriDdtDestinazione(host, 0, 1)
        Sql("UPDATE testmag SET tm_commeca = @p3, tm_modellidoc = @p4, tm_magaz2 = @p5 WHERE codditt = @p0 AND tm_tipork = @p6 AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie, 95701, "MOD570", 9573, "B")
        Digita(frm.edConto, Cliente.ToString)
        PremiTasto(frm.edConto, Keys.Tab)
        Assert.Equal(1, CInt(frm.grvSedoc.RowCount))
        Assert.Equal({"Deposito 1", "Commessa 570", "Pagamento 570", "DDT 570", "Modello 570", "Magazzino 570", "Magazzino 2 570"},
                     {"xx_destin", "xx_commeca", "xx_codpaga", "xx_tipobf", "xx_modellidoc", "xx_magaz", "xx_magaz2"}.Select(Function(c) CStr(frm.grvSedoc.GetRowCellDisplayText(0, c))).ToArray())
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        pulisciCodici()
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DDT 1 to customer Cliente + 3's goods (Conto destinazione), opened: the button beside Destinaz. diversa lists what F5 there
  ''' lists, that account's destinations; 5 picked there is taken, with no message.
  ''' </summary>
  <Fact>
  Public Sub Destinazione_BottoneZoom_ElencaQuelleDelContoDestinazione()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDdtDestinazione(host, Cliente + 3, 0)
        ApriDdt1(frm)
        Using z As New SceltaDaZoom("dd_coddest", "5")
          Dim bt As Button = BottoniDi(frm.edEt_coddest).Single(Function(b) b.Text = ChrW(&H2026).ToString)
          Clicca(bt, bt.Width \ 2)
          Assert.Equal(New String() {"5"}, z.lstCodici.ToArray)
        End Using
        Assert.True(5 = CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_coddest), String.Join(" | ", op.lstTesti))
        Assert.Empty(op.lstTesti)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The same button clicked with Shift held (Mono's keyboard state, which Control.ModifierKeys reads): it lists what F5 there
  ''' lists, not the customer's banks (Shift+F5, Zoom banche); 5 picked is taken, with no message.
  ''' </summary>
  <Fact>
  Public Sub Destinazione_BottoneZoomConShift_ElencaQuelleDelContoDestinazione()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim abStato() As Byte = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDdtDestinazione(host, Cliente + 3, 0)
        ApriDdt1(frm)
        Dim oTastiera As Object = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        abStato = oTastiera.GetType.GetField("key_state_table", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oTastiera)
        Using z As New SceltaDaZoom("dd_coddest", "5")
          Dim bt As Button = BottoniDi(frm.edEt_coddest).Single(Function(b) b.Text = ChrW(&H2026).ToString)
          abStato(Keys.ShiftKey) = &H80
          Assert.Equal(Keys.Shift, Control.ModifierKeys)
          Clicca(bt, bt.Width \ 2)
          Assert.Equal(New String() {"5"}, z.lstCodici.ToArray)
        End Using
        Assert.True(5 = CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_coddest), String.Join(" | ", op.lstTesti))
        Assert.Empty(op.lstTesti)
      Finally
        If abStato IsNot Nothing Then abStato(Keys.ShiftKey) = 0
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' New DDT, Cliente/Fornitore a customer whose port is 0 (an_porto: none), Tab: the customer is taken with no box (the
  ''' port 0 was looked up as the text code "0": "Codice 0 inesistente").
  ''' </summary>
  <Fact>
  Public Sub Nuovo_ClienteColPortoZero_NessunMessaggio()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        Sql("UPDATE anagra SET an_porto = 0 WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
        frm = Apri(host)
        frm.tlbNuovo.PerformClick()
        Digita(frm.edEt_conto, Cliente.ToString)
        PremiTasto(frm.edEt_conto, Keys.Tab)
        Assert.Equal(Cliente, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_conto))
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("inesistente"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Nuovo with the number of a DDT already there typed on the home panel of FRMVEBOLL, FRMVEBOLL_T and FRMVEBOLL_F: the
  ''' entity refuses it, and the window is not left loading (bInLoadDoc, private in the last two), which keeps the account's
  ''' and the entity's handlers from running.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_NumeroGiaUsato_NonRestaInCaricamento()
    For Each fNuova As Func(Of Form) In New Func(Of Form)() {Function() New FRMVEBOLL, Function() New FRMVEBOLL_T, Function() New FRMVEBOLL_F}
      Prepara()
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4)",
          Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = Apri(host, fNuova())
          frm.edNumDoc.Text = "1"
          frm.tlbNuovo.PerformClick()
          Assert.Contains(op.lstTesti, Function(t) t.Contains("stesse caratteristiche"))
          Dim fi As Reflection.FieldInfo = CObj(frm).GetType.GetField("bInLoadDoc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
          Assert.False(CBool(fi.GetValue(frm)))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>
  ''' DDT 1 (not made at the till) of a company with the double analytic accounts (bit 128 of its masks), its causal linked
  ''' to them, its year kept in them and the DDT already posted: opened in FRMVEBOLL, FRMVEBOLL_T and FRMVEBOLL_F, the window
  ''' says it may be changed only where the analytic values stay, and its head (customer, causal) is locked.
  ''' </summary>
  <Fact>
  Public Sub Apri_DdtContabilizzatoInAnalitica_TestataBloccata()
    For Each fNuova As Func(Of Form) In New Func(Of Form)() {Function() New FRMVEBOLL, Function() New FRMVEBOLL_T, Function() New FRMVEBOLL_F}
      Prepara()
      Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
      Sql("UPDATE tabcaum SET tb_codcacadd = 1 WHERE tb_codcaum = 9571")
      Sql("INSERT INTO tabesco (codditt, tb_codesco, tb_dtineser, tb_dtfieser, tb_gestcadp) VALUES (@p0, 9570, @p1, @p2, 'S')", Ditta, New Date(Anno, 1, 1), New Date(Anno, 12, 31))
      Sql("INSERT INTO priana2 (codditt, pa2_progr, pa2_numreg, pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc) VALUES (@p0, 9570, 1, 'B', @p1, @p2, 1)", Ditta, Anno, Serie)
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma)" &
          " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 9571, 9571, 9571, 9571, 'N', 0, 'N', 'N', 'N', 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
      Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino) VALUES " &
          "(@p0, 'B', @p1, @p2, 1, 1, 'VEB570A', 'Articolo A', 'PZ', 9571, 9571, 1, 10.5, 10.5, 9572, 'S')", Ditta, Anno, Serie)
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = Apri(host, fNuova())
          frm.oCleBoll.lModuliSupDittaDitt = frm.oCleBoll.lModuliSupDittaDitt Or 128
          frm.edNumDoc.Text = "1"
          frm.tlbApri.PerformClick()
          Assert.Contains(op.lstTesti, Function(t) t.Contains("Duplice contabile"))
          Assert.False(frm.edEt_conto.Enabled)
          Assert.False(frm.edEt_causale.Enabled)
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>F5 (Zoom) on the head's CAB of a new DDT, the zoom left with Annulla: the CAB stays.</summary>
  <Fact>
  Public Sub Zoom_CabAnnullato_IlCabResta()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host)
        frm.tlbNuovo.PerformClick()
        frm.oCleBoll.dttET.Rows(0)!et_abi = 3069
        frm.oCleBoll.dttET.Rows(0)!et_cab = 1600
        Dim ed As Control = frm.edEt_cab
        Dim ts As DevExpress.XtraTab.XtraTabControl = frm.tsBoll
        For i As Integer = 0 To ts.TabPages.Count - 1
          If ts.TabPages(i).Contains(ed) Then ts.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        ed.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("abccab")
          frm.tlbZoom.PerformClick()
        End Using
        Assert.Equal(1600, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_cab))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
