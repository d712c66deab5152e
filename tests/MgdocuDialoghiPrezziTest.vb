Imports Xunit

''' <summary>
''' 176 (BNMGDOCU): the price lists of an article (FRMMGLIST), the pick lists (FRMMGSELI), the recalculation's choices
''' (FRMMGRICA) and the free-goods proposal (FRMMGOMGP), each reached through its caller's button on 074 FRMORGSOR or
''' 141 FRMVEBOLL opened behind the purchase check: a timer finds the dialog, makes a choice and confirms it while the
''' button's click runs; the caller's job goes on with the answer.
''' </summary>
Public Class MgdocuDialoghiPrezziTest
  Private Const Serie As String = "D3"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 91763001
  Private Const Cod As Integer = 9763
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testord", "td"}, New String() {"movord", "mo"}, New String() {"testmag", "tm"}, New String() {"movmag", "mm"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('MGD3A', 'MGD3B')", Ditta)
    Sql("DELETE FROM listini WHERE codditt = @p0 AND lc_codart IN ('MGD3A', 'MGD3B')", Ditta)
    Sql("DELETE FROM movlist WHERE codditt = @p0 AND ml_numlist IN (@p1, @p2)", Ditta, Cod, Cod + 1)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf", "tablist WHERE tb_codlist", "refites WHERE ret_codtes", "tabrepr WHERE tb_codrepr"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE (rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing') OR (rp_liv1 = 'BSORGSOR' AND rp_liv2 = 'RECENT' AND rp_nomprop LIKE 'Ricalc%')")
  End Sub

  ''' <summary>A customer on list 1, two articles priced there (the first also in list Cod, net), a warehouse, a payment, a DDT's type and causal.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_listino, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente dialoghi 176', 1, @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'MGD3A', 'Articolo 176 A', 'PZ', @p1, 'N'), (@p0, 'MGD3B', 'Articolo 176 B', 'PZ', @p1, 'N')", Ditta, Cod)
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "(@p0, 'MGD3A', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 10, 'N', 0, ' '), (@p0, 'MGD3A', @p1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 12.5, 'S', 0, ' '), (@p0, 'MGD3B', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 4, 'N', 0, ' ')", Ditta, Cod)
    Sql("INSERT INTO tablist (codditt, tb_codlist, tb_deslist, tb_ivato) VALUES (@p0, @p1, 'Listino netto 176', 'N')", Ditta, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 176')", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (@p0, 'Rimessa 176')", Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 176', -1, 1, 0, 0, 0, 'N', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'DDT 176', @p1, @p1)", Ditta, Cod)
  End Sub

  ''' <summary>A new customer commitment on FRMORGSOR with its head and a row of 2 x MGD3A (its price from list 1).</summary>
  Private Function NuovoOrdine(ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMORGSOR, host)
    frm.cbTipoDoc.SelectedValue = "R"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim oCle As CLEORGSOR = frm.oCleGsor
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_magaz = Cod
    oCle.dttET.Rows(0)!et_codpaga = Cod
    Dim dtr As DataRow = oCle.dttEC.NewRow
    oCle.dttEC.Rows.Add(dtr)
    dtr!codditt = Ditta
    dtr!ec_codart = "MGD3A"
    dtr!ec_magaz = Cod
    dtr!ec_quant = 2D
    Assert.True(oCle.RecordSalva(0, False, Nothing))
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Runs fn on the dialog strNome once it shows (while the caller's click runs); the timer to start before the click.</summary>
  Private Function AlDialogo(ByVal strNome As String, ByVal fn As Action(Of Object)) As Timer
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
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

  ''' <summary>
  ''' The zoom on a row's price: FRMMGLIST lists the article's two prices valid today; the net one of list Cod picked,
  ''' the row takes its price and net flag.
  ''' </summary>
  <Fact>
  Public Sub Listini_PrezzoSceltoNellaRigaDellOrdine()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nPrezzi As Integer = -1
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(host)
        Using tmr As Timer = AlDialogo("FRMMGLIST", Sub(f)
                                                      Dim dtt As DataTable = f.dttListini
                                                      nPrezzi = dtt.Rows.Count
                                                      f.grvListini.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("lc_listino = " & Cod)(0))
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          frm.tsGsor.SelectedTabPage = frm.TabPage2
          Application.DoEvents()
          host.Activate()
          frm.grRighe.Focus()
          frm.grvRighe.FocusedRowHandle = 0
          frm.grvRighe.FocusedColumn = frm.ec_prezzo
          Application.DoEvents()
          frm.tlbZoom.PerformClick()
        End Using
        Assert.Equal(2, nPrezzi)
        Dim dtr As DataRow = frm.oCleGsor.dttEC.Rows(0)
        Assert.Equal(12.5D, CLN__STD.NTSCDec(dtr!ec_prezzo))
        Assert.Equal("S", CLN__STD.NTSCStr(dtr!ec_flprznet))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>"Importa da lista selezionata" on a DDT's rows: FRMMGSELI shows the lists and the lines of the one focused; the one picked brings its lines in as rows.</summary>
  <Fact>
  Public Sub DaLista_RigheDellaListaNelDdt()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nRigheMostrate As Integer = -1
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        Sql("INSERT INTO movlist (codditt, ml_numlist, ml_riga, ml_codart, ml_quant) VALUES (@p0, @p1, 1, 'MGD3A', 9), (@p0, @p2, 1, 'MGD3B', 5), (@p0, @p2, 2, 'MGD3A', 2)", Ditta, Cod, Cod + 1)
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Digita(frm.edEt_conto, Cliente.ToString)
        For Each ed As Object In New Object() {frm.edEt_tipobf, frm.edEt_magaz, frm.edEt_causale}
          Digita(ed, Cod.ToString)
        Next
        frm.tsBoll.SelectedTabPage = frm.TabPage2
        Application.DoEvents()
        Using tmr As Timer = AlDialogo("FRMMGSELI", Sub(f)
                                                      Dim dtt As DataTable = f.dttListe
                                                      f.grvListe.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("ml_numlist = " & Cod + 1)(0))
                                                      nRigheMostrate = f.dttRighe.Rows.Count
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          frm.tlbDaLista.PerformClick()
        End Using
        Assert.Equal(2, nRigheMostrate)
        Dim aRighe() As DataRow = frm.oCleBoll.dttEC.Select("", "ec_riga")
        Assert.Equal(2, aRighe.Length)
        Assert.Equal("MGD3B", CLN__STD.NTSCStr(aRighe(0)!ec_codart))
        Assert.Equal(5D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
        Assert.Equal("MGD3A", CLN__STD.NTSCStr(aRighe(1)!ec_codart))
        Assert.Equal(2D, CLN__STD.NTSCDec(aRighe(1)!ec_quant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Ricalcola prezzi, sconti e provvigioni" on an order: in FRMMGRICA all rows, prices yes, discounts no; the row's
  ''' price comes from its list again, its discount stays, and the choice is kept for the next time.
  ''' </summary>
  <Fact>
  Public Sub Ricalcolo_PrezziSenzaSconti()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoOrdine(host)
        Dim dtr As DataRow = frm.oCleGsor.dttEC.Rows(0)
        dtr!ec_prezzo = 99D
        dtr!ec_scont1 = 5D
        Using tmr As Timer = AlDialogo("FRMMGRICA", Sub(f)
                                                      f.ckRileggi.Checked = False
                                                      f.opTutte.Checked = True
                                                      f.ckPrezzi.Checked = True
                                                      f.ckSconti.Checked = False
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          frm.tlbRicalcPrzScnPro.PerformClick()
        End Using
        Assert.Equal(10D, CLN__STD.NTSCDec(dtr!ec_prezzo))
        Assert.Equal(5D, CLN__STD.NTSCDec(dtr!ec_scont1))
        Assert.Equal("N", oCld.GetSettingBus("BSORGSOR", "RECENT", ".", "RicalcSconti", "S", ".", "S"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The promotions applied to an order (contracts' module taken as bought) propose their free goods in FRMMGOMGP;
  ''' confirmed, the gift becomes a row of its own.
  ''' </summary>
  <Fact>
  Public Sub Omaggi_PropostiEAggiuntiAllOrdine()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strProposto As String = ""
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_conto, ret_coddest) VALUES (@p0, @p1, 'Contratto 176', @p2, 0)", Ditta, Cod, Cliente)
        Sql("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_quantm, tb_scont1, tb_artomg, tb_quantn) VALUES (@p0, @p1, 'Promo 176', 'S', 'MGD3A', 2, 10, 'MGD3B', 1)", Ditta, Cod)
        frm = NuovoOrdine(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.bModCCC = True
        oCle.dttET.Rows(0)!et_datpromo = New Date(Anno, 3, 10)
        frm.cmdCaricaContratti_Click(Nothing, EventArgs.Empty)
        Using tmr As Timer = AlDialogo("FRMMGOMGP", Sub(f)
                                                      strProposto = f.dttProposta.Rows(0)!xx_codart & " " & f.dttProposta.Rows(0)!xx_sel
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          frm.cmdApplicaPromo_Click(Nothing, EventArgs.Empty)
        End Using
        Assert.Equal("MGD3B S", strProposto)
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        Dim dtrO As DataRow = oCle.dttEC.Rows(1)
        Assert.Equal("MGD3B", CLN__STD.NTSCStr(dtrO!ec_codart))
        Assert.Equal(1D, CLN__STD.NTSCDec(dtrO!ec_quant))
        Assert.Equal(Cod, CLN__STD.NTSCInt(dtrO!ec_codrepr1))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
