Imports Xunit

''' <summary>
''' 074: the orders window FRMORGSOR (BNORGSOR) on CLEORGSOR (585, BEORGSOR). Its module (orders, 2)
''' is not in the licence, so the start refuses it (CanExecute); it is opened behind that check as
''' RunChild does next (ApriDietroLicenza), on a customer commitment (type R) of year Anno, series
''' Serie: a new order of two rows saved from the toolbar, then a new order without its customer.
''' </summary>
Public Class OrgsorFormTest
  Private Const Serie As String = "K"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95740001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM keyord WHERE codditt = @p0 AND ko_tipork = 'R' AND ko_anno = @p1 AND ko_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'R' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('ORG074A', 'ORG074B')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9742")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga IN (9741, 9743)", Ditta)
    Sql("DELETE FROM tabvett WHERE codditt = @p0 AND tb_codvett = 9741", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9741")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9741", Ditta)
    Sql("DELETE FROM tabcage WHERE codditt = @p0 AND tb_codcage IN (9741, 831)", Ditta)
    Sql("DELETE FROM testprb WHERE codditt = @p0 AND tm_tipork = 'W' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9742, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente ordini 074')", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'ORG074A', 'Articolo A', 'PZ', 9742, 'N')", Ditta)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'ORG074B', 'Articolo B', 'PZ', 9742, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9741, 'Magazzino 074')", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9741, 'Pagamento 074')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf) VALUES (@p0, 9741, 'Tipo ordine 074')", Ditta)
  End Sub

  ''' <summary>The window behind the purchase check, on the home panel for commitments of year Anno, series Serie; New pressed.</summary>
  Private Function ApriNuovo(ByRef host As Form, Optional ByVal frmNuovo As Object = Nothing) As Object
    Dim frm As Object = ApriDietroLicenza(If(frmNuovo, New FRMORGSOR), host)
    frm.cbTipoDoc.SelectedValue = "R"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Return frm
  End Function

  ''' <summary>
  ''' New (the number from the numerator), the head and two rows set as the window binds them to the
  ''' entity (rows added as its grid adds them), Save: the order is in testord with its rows in movord.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_OrdineDiDueRighe_Salvato()
    OrdineDiDueRighe(New FRMORGSOR)
  End Sub

  ''' <summary>The same order made with New and saved from the other version of the window, FRMORGSOR_T.</summary>
  <Fact>
  Public Sub Nuovo_OrdineDiDueRighe_Salvato_T()
    OrdineDiDueRighe(New FRMORGSOR_T)
  End Sub

  ''' <summary>The same order made with New and saved from the third version of the window, FRMORGSOR_F.</summary>
  <Fact>
  Public Sub Nuovo_OrdineDiDueRighe_Salvato_F()
    OrdineDiDueRighe(New FRMORGSOR_F)
  End Sub

  Private Sub OrdineDiDueRighe(ByVal frmNuovo As Object)
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host, frmNuovo)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.Equal(1, oCle.dttET.Rows.Count)
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_numdoc))
        Assert.False(CBool(frm.edNumDoc.Enabled))
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9741
        oCle.dttET.Rows(0)!et_codpaga = 9741
        For Each r As Object() In New Object()() {New Object() {"ORG074A", 2D, 10.5D}, New Object() {"ORG074B", 3D, 4D}}
          ' A new row of the grid: its company set first (the entity gives it the head's key and the next row number).
          Dim dtr As DataRow = oCle.dttEC.NewRow
          oCle.dttEC.Rows.Add(dtr)
          dtr!codditt = Ditta
          Dim n As Integer = oCle.dttEC.Rows.Count - 1
          oCle.dttEC.Rows(n)!ec_codart = r(0)
          oCle.dttEC.Rows(n)!ec_magaz = 9741
          oCle.dttEC.Rows(n)!ec_quant = r(1)
          oCle.dttEC.Rows(n)!ec_prezzo = r(2)
          oCle.dttEC.Rows(n)!ec_codiva = 9742
          Assert.True(oCle.RecordSalva(n, False, Nothing))
        Next
        Dim lstMsg As New List(Of String)
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' Without an activation key the licence's expiry check refuses the new order (the window
        ' keeps it open); behind it (as CrgsofTest saves) the data class writes it as the entity
        ' handed it over.
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
        Assert.False(CBool(frm.edNumDoc.Enabled))
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_numord, td_conto, mo_riga, mo_codart, mo_quant, mo_prezzo FROM testord INNER JOIN movord" &
                                                     " ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                     " WHERE testord.codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2 ORDER BY mo_riga",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(1, CLN__STD.NTSCInt(dtt.Rows(0)!td_numord))
        Assert.Equal(Cliente, CLN__STD.NTSCInt(dtt.Rows(0)!td_conto))
        Assert.Equal("ORG074A", CLN__STD.NTSCStr(dtt.Rows(0)!mo_codart))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(0)!mo_quant))
        Assert.Equal("ORG074B", CLN__STD.NTSCStr(dtt.Rows(1)!mo_codart))
        Assert.Equal(4D, CLN__STD.NTSCDec(dtt.Rows(1)!mo_prezzo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 opened on the screen, Stampa a video: its layout Bsorgsor.rpt prints the order's rows with
  ''' the customer's name (the rows' warehouse keys in keyord, as the rebuild of the keys writes them).
  ''' </summary>
  <Fact>
  Public Sub StampaVideo_OrdineAperto_StampaLeRigheColCliente()
    Prepara()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "Bsorgsor.rpt"), IO.Path.Combine(strRpt, "Bsorgsor.rpt"), True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim frmPreview As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 0, 9741, 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_codiva, mo_stasino)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 'Articolo A', 9741, 5, 10, 9742, 'S'), (@p0, 'R', @p1, @p2, 3, 2, 'ORG074B', 'Articolo B', 9741, 1, 4, 9742, 'S')", Ditta, Anno, Serie)
        Sql("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_magaz) VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 9741), (@p0, 'R', @p1, @p2, 3, 2, 'ORG074B', 9741)", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Dim strTesto As String = CStr(CObj(frmPreview.Controls("oView")).PageText)
        Assert.Contains("Rows of movord: 2", strTesto)
        Assert.Contains("3 | 1 | ORG074A | Articolo A", strTesto)
        Assert.Contains("Cliente ordini 074", strTesto)
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A new order without its customer is not saved: the entity says so and the window keeps the order open.</summary>
  <Fact>
  Public Sub Nuovo_SenzaCliente_NonSalvato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        oCle.dttET.Rows(0)!et_magaz = 9741
        frm.tlbSalva.PerformClick()
        Assert.Contains("Indicare il codice del cliente/fornitore dell'ordine.", lstMsg)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT td_numord FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2",
                                              CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
        Assert.False(CBool(frm.edNumDoc.Enabled))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new order with no customer, a click with the mouse in its rows: the window asks for the customer; then one click on the
  ''' toolbar's Ripristina asks to drop the document, and the rows' refusal doesn't come again (the grid had kept the mouse, and
  ''' every later click came back to it).
  ''' </summary>
  <Fact>
  Public Sub Nuovo_SenzaClienteClicNelleRighe_IlClicSeguenteRipristina()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        CType(frm, Control).TopLevelControl.Size = New Size(1000, 700)
        Dim grid As DataGridView = frm.grRighe
        MostraPagina(frm, grid)
        CliccaColMouse(grid, 50, grid.ClientSize.Height - 10)
        Assert.Equal({"Indicare il codice del cliente/fornitore dell'ordine."}, op.lstTesti.ToArray)
        Dim ts As ToolStrip = DirectCast(frm.barDockControlTop, Control).Controls.OfType(Of ToolStrip).Single
        Dim rc As Rectangle = ts.Items.Cast(Of ToolStripItem).Single(Function(it) it.Text = "Ripristina").Bounds
        CliccaColMouse(ts, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2)
        Assert.Equal({"Indicare il codice del cliente/fornitore dell'ordine.", "Ripristinare le modifiche apportate al documento?"}, op.lstTesti.ToArray)
        Assert.True(CBool(frm.edNumDoc.Enabled))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The window opened for a company with no agents and no pick notes hides the head's agent and commission fields and the
  ''' rows' booked quantity, packages and flag; opened once the company has an agent (tabcage) and a pick note (testprb),
  ''' it shows them.
  ''' </summary>
  <Fact>
  Public Sub Apri_AgentiENotePrelievo_CampiSoloSeCiSono()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        For Each bCiSono As Boolean In New Boolean() {False, True}
          If bCiSono Then
            Sql("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES (@p0, 9741, 'Agente 074')", Ditta)
            Sql("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc) VALUES (@p0, 'W', @p1, @p2, 1)", Ditta, Anno, Serie)
          End If
          frm = ApriNuovo(host)
          Application.DoEvents()
          Assert.Equal(New Boolean() {bCiSono, bCiSono, bCiSono}, New Boolean() {CBool(frm.edEt_codagen.Visible), CBool(frm.ec_provv.Visible), CBool(frm.ec_quapre.Visible)})
          ChiudiForm(frm, host)
          frm = Nothing
        Next
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' An order opened (Apri) and Ripristina at once: nothing typed is no change, so the window goes back to its home panel
  ''' without asking; opened again and its reference typed, Ripristina asks to drop the change.
  ''' </summary>
  <Fact>
  Public Sub Apri_RipristinaSenzaModifiche_NonChiede()
    Prepara()
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_tipobf, td_magaz, td_codpaga, td_valuta)" &
        " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 9741, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        For Each bDigita As Boolean In New Boolean() {False, True}
          frm.edNumDoc.Text = "3"
          frm.tlbApri.PerformClick()
          Assert.False(CBool(frm.edNumDoc.Enabled))
          If bDigita Then Digita(frm.edEt_riferim, "Rif074")
          frm.tlbRipristina.PerformClick()
          Assert.True(CBool(frm.edNumDoc.Enabled))
          Assert.Equal(If(bDigita, 1, 0), op.lstTesti.Count)
        Next
        Assert.Equal("Ripristinare le modifiche apportate al documento?", op.lstTesti(0))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A new order on the screen, its customer and one row set, as the screen's change of number leaves it for CambiaNumdoc.</summary>
  Private Function NuovoConUnaRiga(ByRef host As Form) As Object
    Dim frm As Object = ApriNuovo(host)
    Dim oCle As CLEORGSOR = frm.oCleGsor
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_magaz = 9741
    oCle.dttET.Rows(0)!et_codpaga = 9741
    Dim dtr As DataRow = oCle.dttEC.NewRow
    oCle.dttEC.Rows.Add(dtr)
    dtr!codditt = Ditta
    dtr!ec_codart = "ORG074A"
    dtr!ec_magaz = 9741
    dtr!ec_quant = 2D
    dtr!ec_prezzo = 10D
    dtr!ec_codiva = 9742
    Assert.True(oCle.RecordSalva(0, False, Nothing))
    Return frm
  End Function

  ''' <summary>
  ''' Change of number of a new order (1 from the numerator) to 7, as FRMORGSOR's "Modifica numero
  ''' ordine" calls it on the screen's DataSet, then Save: the order and its row are in as number 7.
  ''' </summary>
  <Fact>
  Public Sub CambiaNumdoc_OrdineNuovo_SalvatoColNuovoNumero()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoConUnaRiga(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.True(oCle.CambiaNumdoc(frm.dsGsor, 7, Serie, Anno, True))
        ' Behind the licence's expiry check, which refuses a new order without a key: the data class writes it.
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_numord, mo_numord, mo_codart FROM testord INNER JOIN movord" &
                                                     " ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                     " WHERE testord.codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(7, CLN__STD.NTSCInt(dtt.Rows(0)!td_numord))
        Assert.Equal(7, CLN__STD.NTSCInt(dtt.Rows(0)!mo_numord))
        Assert.Equal("ORG074A", CLN__STD.NTSCStr(dtt.Rows(0)!mo_codart))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>The number asked for is taken by another order: CambiaNumdoc says so and the new order keeps its number.</summary>
  <Fact>
  Public Sub CambiaNumdoc_NumeroInUso_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES (@p0, 'R', @p1, @p2, 5, @p3)", Ditta, Anno, Serie, Cliente)
        frm = NuovoConUnaRiga(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Assert.False(oCle.CambiaNumdoc(frm.dsGsor, 5, Serie, Anno, True))
        Assert.Contains(lstMsg, Function(m) m.Contains("Esiste già un documento"))
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_numdoc))
        Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttEC.Rows(0)!ec_numdoc))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 (two rows, one of them partly fulfilled) opened on the screen and duplicated to number 8
  ''' as FRMORGSOR's duplication calls it (account and type 0: the order's own), then Save: order 8
  ''' has both rows, nothing fulfilled, and order 3 is as it was.
  ''' </summary>
  <Fact>
  Public Sub DuplicaDoc_OrdineAperto_SalvatoColNuovoNumero()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_codpaga, td_valuta, td_flevas)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 0, 'C')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_magaz, mo_quant, mo_prezzo, mo_codiva, mo_quaeva, mo_flevas)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 9741, 5, 10, 9742, 2, 'C'), (@p0, 'R', @p1, @p2, 3, 2, 'ORG074B', 9741, 1, 4, 9742, 0, 'C')", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        Assert.True(oCle.DuplicaDoc("R", Anno, Serie, 8, 0, 0))
        ' The duplicate is a new order: behind the licence's expiry check (no key) the data class writes it.
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_numord, td_conto, mo_riga, mo_codart, mo_quant, mo_quaeva FROM testord INNER JOIN movord" &
                                                     " ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                     " WHERE testord.codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2 ORDER BY td_numord, mo_riga",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(4, dtt.Rows.Count)
        Assert.Equal(3, CLN__STD.NTSCInt(dtt.Rows(0)!td_numord))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(0)!mo_quaeva))
        Assert.Equal(8, CLN__STD.NTSCInt(dtt.Rows(2)!td_numord))
        Assert.Equal(Cliente, CLN__STD.NTSCInt(dtt.Rows(2)!td_conto))
        Assert.Equal("ORG074A", CLN__STD.NTSCStr(dtt.Rows(2)!mo_codart))
        Assert.Equal(5D, CLN__STD.NTSCDec(dtt.Rows(2)!mo_quant))
        Assert.Equal(0D, CLN__STD.NTSCDec(dtt.Rows(2)!mo_quaeva))
        Assert.Equal("ORG074B", CLN__STD.NTSCStr(dtt.Rows(3)!mo_codart))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new order's two rows typed in the grid as a user does (article, then quantity and price in the cells clicked next):
  ''' the save is refused by the licence's expiry check; behind it the data class writes the order with both rows.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_RigheDigitateNellaGriglia_Salvate()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9741
        oCle.dttET.Rows(0)!et_codpaga = 9741
        Dim grid As DataGridView = frm.grRighe
        For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
          If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(grid) Then frm.tsGsor.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        grid.Focus()
        Application.DoEvents()
        For Each r As String() In New String()() {New String() {"ORG074A", "2", "10"}, New String() {"ORG074B", "3", "4"}}
          DigitaCella(grid, -1, "ec_codart", r(0))
          Dim nRiga As Integer = grid.CurrentCell.RowIndex
          DigitaCella(grid, nRiga, "ec_quant", r(1))
          DigitaCella(grid, nRiga, "ec_prezzo", r(2))
        Next
        frm.edNumDoc.Focus()
        Application.DoEvents()
        frm.tlbSalva.PerformClick()
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mo_riga, mo_codart, mo_quant, mo_prezzo, mo_datcons FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2 ORDER BY mo_riga",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(2, dtt.Rows.Count)
        ' Each row takes the head's delivery date (the order's date, as the head's check gives it when the grid is entered).
        Assert.Equal(New Date() {Date.Today, Date.Today}, dtt.Select().Select(Function(r) CLN__STD.NTSCDate(r!mo_datcons)).ToArray)
        Assert.Equal("ORG074A", CLN__STD.NTSCStr(dtt.Rows(0)!mo_codart))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtt.Rows(0)!mo_quant))
        Assert.Equal("ORG074B", CLN__STD.NTSCStr(dtt.Rows(1)!mo_codart))
        Assert.Equal(4D, CLN__STD.NTSCDec(dtt.Rows(1)!mo_prezzo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The head's customer, kind of note, warehouse and payment typed on a new order show their descriptions beside them;
  ''' an order reopened shows those of its codes.
  ''' </summary>
  <Fact>
  Public Sub Testa_CodiciDigitatiERiaperti_MostranoLeDescrizioni()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        For Each c As Object() In New Object()() {New Object() {frm.edEt_conto, Cliente}, New Object() {frm.edEt_tipobf, 9741}, New Object() {frm.edEt_magaz, 9741}, New Object() {frm.edEt_codpaga, 9741}}
          For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
            If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(c(0)) Then frm.tsGsor.SelectedTabPageIndex = i
          Next
          Application.DoEvents()
          Digita(c(0), c(1).ToString)
        Next
        frm.edEt_conto.Focus()
        Application.DoEvents()
        Dim fnDescr As Func(Of String()) = Function() New String() {frm.lbXx_conto.Text, frm.lbXx_tipobf.Text, frm.lbXx_magaz.Text, frm.lbXx_codpaga.Text}
        Dim strAttese() As String = {"Cliente ordini 074", "Tipo ordine 074", "Magazzino 074", "Pagamento 074"}
        Assert.Equal(strAttese, fnDescr())
        ChiudiForm(frm, host)
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_tipobf, td_magaz, td_codpaga, td_valuta)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 9741, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        Assert.Equal(strAttese, fnDescr())
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 reopened, row 2's quantity typed from 1 to 3, Tab, a click on row 1: row 2, the row left, is the one saved into
  ''' the order, with its new amount (3 at 4 = 12), before the focus moves to row 1.
  ''' </summary>
  <Fact>
  Public Sub Riaperto_RigaCambiataELasciataColClic_ImportoRicalcolato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 0, 9741, 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_stasino)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 'Articolo A', 9741, 5, 10, 50, 9742, 'S'), (@p0, 'R', @p1, @p2, 3, 2, 'ORG074B', 'Articolo B', 9741, 1, 4, 4, 9742, 'S')", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Dim grid As DataGridView = frm.grRighe
        For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
          If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(grid) Then frm.tsGsor.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        grid.Focus()
        Application.DoEvents()
        DigitaCella(grid, 1, "ec_quant", "3")
        PremiTasto(grid, Keys.Tab)
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, 0, False)
        Dim lp As New IntPtr((rc.Top + rc.Height \ 2) << 16 Or (rc.Left + rc.Width \ 2))
        Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For Each m As Message In New Message() {Message.Create(grid.Handle, &H201, New IntPtr(1), lp), Message.Create(grid.Handle, &H202, IntPtr.Zero, lp)}
          mi.Invoke(grid, New Object() {m})
          Application.DoEvents()
        Next
        Assert.True(grid.CurrentCell.RowIndex = 0, String.Join("|", op.lstTesti) & "|" & CLN__STD.NTSCStr(oCle.dttEC.Select("ec_riga = 2")(0)!ec_valore) & "|" & rc.ToString)
        Dim dtr As DataRow = oCle.dttEC.Select("ec_riga = 2")(0)
        Assert.Equal(3D, CLN__STD.NTSCDec(dtr!ec_quant))
        Assert.Equal(12D, CLN__STD.NTSCDec(dtr!ec_valore))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A row's code that is no article, 83NOPE, typed in the grid: the window says so and no row takes it.</summary>
  <Fact>
  Public Sub Riga_ArticoloInesistente_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.dttET.Rows(0)!et_conto = Cliente
        Dim grid As DataGridView = frm.grRighe
        For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
          If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(grid) Then frm.tsGsor.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        DigitaCella(grid, -1, "ec_codart", "83NOPE")
        DigitaCella(grid, grid.CurrentCell.RowIndex, "ec_quant", "2")
        frm.edNumDoc.Focus()
        Application.DoEvents()
        Assert.Contains("Codice Articolo inserito non presente in archivio", op.lstTesti)
        Assert.DoesNotContain(oCle.dttEC.Rows.Cast(Of DataRow), Function(r) CLN__STD.NTSCStr(r!ec_codart) = "83NOPE")
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 opened in FRMORGSOR, FRMORGSOR_T and FRMORGSOR_F, its row of ORG074A at 7,25: ORG074NOPE, no article, typed
  ''' over the code and the row left: the window says so and the row stays as it was, its article and its price.
  ''' </summary>
  <Fact>
  Public Sub Riaperto_ArticoloInesistente_RigaComEra()
    For Each fNuova As Func(Of Object) In New Func(Of Object)() {Function() New FRMORGSOR, Function() New FRMORGSOR_T, Function() New FRMORGSOR_F}
      Prepara()
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo)" &
              " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 0, 9741, 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
          Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_stasino)" &
              " VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 'Articolo A', 9741, 2, 7.25, 14.5, 9742, 'S')", Ditta, Anno, Serie)
          frm = ApriDietroLicenza(fNuova(), host)
          frm.cbTipoDoc.SelectedValue = "R"
          frm.edAnnoDoc.Text = Anno.ToString
          frm.edSerieDoc.Text = Serie
          frm.edNumDoc.Text = "3"
          frm.tlbApri.PerformClick()
          Dim oCle As CLEORGSOR = frm.oCleGsor
          Dim grid As DataGridView = frm.grRighe
          For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
            If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(grid) Then frm.tsGsor.SelectedTabPageIndex = i
          Next
          Application.DoEvents()
          DigitaCella(grid, 0, "ec_codart", "ORG074NOPE")
          PremiTasto(grid, Keys.Tab)
          Assert.Contains("Codice Articolo inserito non presente in archivio", op.lstTesti)
          Dim dtr As DataRow = Assert.Single(oCle.dttEC.Select())
          Assert.Equal("ORG074A", CLN__STD.NTSCStr(dtr!ec_codart))
          Assert.Equal(7.25D, CLN__STD.NTSCDec(dtr!ec_prezzo))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>Order 3 of destination 1 opened shows its name beside Destinaz.; destination 2 typed in the second box shows its own.</summary>
  <Fact>
  Public Sub Destinazioni_ApertaEDigitata_MostranoIlNome()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_inddest, dd_locdest) VALUES (@p0, @p1, 1, 'Sede 074', 'Via Roma 1', 'Milano')," &
            " (@p0, @p1, 2, 'Magazzino 074', '', 'Lodi')", Ditta, Cliente)
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_codpaga, td_valuta, td_coddest, td_coddest2)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 0, 1, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        Assert.Equal("Sede 074 - Via Roma 1 - Milano", CStr(frm.lbXx_coddest.Text))
        For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
          If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(frm.edEt_coddest2) Then frm.tsGsor.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        Digita(frm.edEt_coddest2, "2")
        frm.edEt_coddest.Focus()
        Application.DoEvents()
        Assert.Equal("Magazzino 074 - Lodi", CStr(frm.lbXx_coddest2.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 of destination 1 opened in each of the three order windows, F5 on Destinaz. and destination 2 picked in the
  ''' zoom: it lands in Destinaz. (the window asks which box is focused once the zoom is closed), Destin. diversa 2 stays empty.
  ''' </summary>
  <Fact>
  Public Sub Destinazione_SceltaConF5_NelCampoDelloZoom()
    Prepara()
    Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_inddest, dd_locdest) VALUES (@p0, @p1, 1, 'Sede 074', 'Via Roma 1', 'Milano')," &
        " (@p0, @p1, 2, 'Magazzino 074', '', 'Lodi')", Ditta, Cliente)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_codpaga, td_valuta, td_coddest, td_coddest2)" &
        " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 0, 1, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
    Try
      For Each frmNuovo As Object In New Object() {New FRMORGSOR, New FRMORGSOR_T, New FRMORGSOR_F}
        Dim host As Form = Nothing
        Dim frm As Object = Nothing
        Using op As New OperatoreCheRisponde
          Try
            frm = ApriDietroLicenza(frmNuovo, host)
            frm.cbTipoDoc.SelectedValue = "R"
            frm.edAnnoDoc.Text = Anno.ToString
            frm.edSerieDoc.Text = Serie
            frm.edNumDoc.Text = "3"
            frm.tlbApri.PerformClick()
            frm.edEt_coddest.Focus()
            Application.DoEvents()
            Using z As New SceltaDaZoom("dd_coddest", "2")
              PremiTasto(frm.edEt_coddest, Keys.F5)
            End Using
            Dim dtrTesta As DataRow = frm.oCleGsor.dttET.Rows(0)
            Assert.Equal(2, CLN__STD.NTSCInt(dtrTesta!et_coddest))
            Assert.Equal(0, CLN__STD.NTSCInt(dtrTesta!et_coddest2))
            Assert.Equal("Magazzino 074 - Lodi", CStr(frm.lbXx_coddest.Text))
          Finally
            If frm IsNot Nothing Then ChiudiForm(frm, host)
          End Try
        End Using
      Next
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>Types strTesto into the cell of column strCol of row nRiga (the new-item row when -1) as a user: a click on the cell, the typing.</summary>
  Private Sub DigitaCella(ByVal grid As DataGridView, ByVal nRiga As Integer, ByVal strCol As String, ByVal strTesto As String)
    If nRiga < 0 Then nRiga = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.IsNewRow).Index
    Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = strCol OrElse c.DataPropertyName = strCol)
    grid.CurrentCell = grid.Rows(nRiga).Cells(col.Index)
    Application.DoEvents()
    grid.BeginEdit(True)
    Application.DoEvents()
    Assert.NotNull(grid.EditingControl)
    Digita(grid.EditingControl, strTesto)
  End Sub

  ''' <summary>The window's page holding ctl brought forward, as a click on its tab does.</summary>
  Private Sub MostraPagina(ByVal frm As Object, ByVal ctl As Control)
    For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
      If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(ctl) Then frm.tsGsor.SelectedTabPageIndex = i
    Next
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Order 832 of two rows (made by SQL, as the expiry check refuses a new one) opened, its reference typed and saved, then
  ''' opened again and Stampa a video: the print has both rows (the save writes the rows' keys, keyord, that the layout links).
  ''' </summary>
  <Fact>
  Public Sub Salvato_StampaVideo_StampaLeRighe()
    Prepara()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "Bsorgsor.rpt"), IO.Path.Combine(strRpt, "Bsorgsor.rpt"), True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim frmPreview As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo)" &
            " VALUES (@p0, 'R', @p1, @p2, 832, @p3, @p4, 9741, 0, 9741, 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_codiva, mo_stasino)" &
            " VALUES (@p0, 'R', @p1, @p2, 832, 1, 'ORG074A', 'Articolo A', 9741, 5, 10, 9742, 'S'), (@p0, 'R', @p1, @p2, 832, 2, 'ORG074B', 'Articolo B', 9741, 1, 4, 9742, 'S')", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "832"
        frm.tlbApri.PerformClick()
        Digita(frm.edEt_riferim, "Rif832")
        frm.tlbSalva.PerformClick()
        frm.edNumDoc.Text = "832"
        frm.tlbApri.PerformClick()
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Assert.Contains("Rows of movord: 2", CStr(CObj(frmPreview.Controls("oView")).PageText))
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 of a customer with destinations 1 and 2 opened in each of the three order windows: Destinaz. 7 and Destin. diversa
  ''' 2 9 typed: each is refused ("Destinazione inesistente") and the order keeps 1 and 0.
  ''' </summary>
  <Fact>
  Public Sub Destinazioni_Inesistenti_Rifiutate()
    Prepara()
    Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES (@p0, @p1, 1, 'Sede 074'), (@p0, @p1, 2, 'Magazzino 074')", Ditta, Cliente)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_codpaga, td_valuta, td_coddest, td_coddest2)" &
        " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 9741, 0, 1, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
    Try
      For Each frmNuovo As Object In New Object() {New FRMORGSOR, New FRMORGSOR_T, New FRMORGSOR_F}
        Dim host As Form = Nothing
        Dim frm As Object = Nothing
        Using op As New OperatoreCheRisponde
          Try
            frm = ApriDietroLicenza(frmNuovo, host)
            frm.cbTipoDoc.SelectedValue = "R"
            frm.edAnnoDoc.Text = Anno.ToString
            frm.edSerieDoc.Text = Serie
            frm.edNumDoc.Text = "3"
            frm.tlbApri.PerformClick()
            MostraPagina(frm, frm.edEt_coddest)
            Digita(frm.edEt_coddest, "7")
            PremiTasto(frm.edEt_coddest, Keys.Tab)
            MostraPagina(frm, frm.edEt_coddest2)
            Digita(frm.edEt_coddest2, "9")
            PremiTasto(frm.edEt_coddest2, Keys.Tab)
            Assert.Equal(2, op.lstTesti.Where(Function(m) m.Contains("Destinazione inesistente")).Count)
            Dim dtrTesta As DataRow = frm.oCleGsor.dttET.Rows(0)
            Assert.Equal(New Integer() {1, 0}, New Integer() {CLN__STD.NTSCInt(dtrTesta!et_coddest), CLN__STD.NTSCInt(dtrTesta!et_coddest2)})
            Assert.Equal("1", CStr(frm.edEt_coddest.Text).Trim)
          Finally
            If frm IsNot Nothing Then ChiudiForm(frm, host)
          End Try
        End Using
      Next
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A new order: agent 831, Magazzino 2 and Vettore typed show their descriptions beside them, and a row's article typed in the
  ''' grid shows the description of its VAT code (Descr. IVA).
  ''' </summary>
  <Fact>
  Public Sub Nuovo_AgenteMagazzino2VettoreEIva_MostranoLeDescrizioni()
    Prepara()
    Sql("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES (@p0, 831, 'Agente 83')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9743, 'Magazzino 2 074')", Ditta)
    Sql("INSERT INTO tabvett (codditt, tb_codvett, tb_desvett) VALUES (@p0, 9741, 'Vettore 074')", Ditta)
    Sql("UPDATE tabciva SET tb_desciva = 'Iva 22 074' WHERE tb_codciva = 9742")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        For Each c As Object() In New Object()() {New Object() {frm.edEt_conto, Cliente}, New Object() {frm.edEt_codagen, 831}, New Object() {frm.edEt_magaz2, 9743}, New Object() {frm.edEt_vettor, 9741}}
          MostraPagina(frm, c(0))
          Digita(c(0), c(1).ToString)
        Next
        frm.edEt_conto.Focus()
        Application.DoEvents()
        Assert.Equal(New String() {"Agente 83", "Magazzino 2 074", "Vettore 074"}, New String() {frm.lbXx_codagen.Text, frm.lbXx_magaz2.Text, frm.lbXx_vettor.Text})
        Dim grid As DataGridView = frm.grRighe
        MostraPagina(frm, grid)
        DigitaCella(grid, -1, "ec_codart", "ORG074A")
        Dim nRiga As Integer = grid.CurrentCell.RowIndex
        DigitaCella(grid, nRiga, "ec_quant", "2")
        Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(cl) cl.DataPropertyName = "xxo_codiva")
        Assert.Equal("Iva 22 074", CStr(grid.Rows(nRiga).Cells(col.Index).FormattedValue))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Order 3 reopened, its row's quantity typed from 5 to 3, a click on the grid's new line and ORG074B typed there: the row
  ''' changed is saved and the new row takes its article as any other, with no "indicare il codice articolo".
  ''' </summary>
  <Fact>
  Public Sub Riaperto_RigaNuovaDopoUnaCambiata_Digitata()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_magaz, td_magaz2, td_codpaga, td_valuta, td_scorpo)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, @p3, @p4, 9741, 0, 9741, 0, 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
        Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_stasino)" &
            " VALUES (@p0, 'R', @p1, @p2, 3, 1, 'ORG074A', 'Articolo A', 9741, 5, 10, 50, 9742, 'S')", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "3"
        frm.tlbApri.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        Dim grid As DataGridView = frm.grRighe
        For i As Integer = 0 To DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages.Count - 1
          If DirectCast(frm.tsGsor, DevExpress.XtraTab.XtraTabControl).TabPages(i).Contains(grid) Then frm.tsGsor.SelectedTabPageIndex = i
        Next
        Application.DoEvents()
        grid.Focus()
        Application.DoEvents()
        DigitaCella(grid, 0, "ec_quant", "3")
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.CurrentCell.ColumnIndex, grid.NewRowIndex, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        DigitaCella(grid, grid.CurrentCell.RowIndex, "ec_codart", "ORG074B")
        PremiTasto(grid, Keys.Tab)
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("indicare il codice articolo"))
        Dim aRighe() As DataRow = oCle.dttEC.Select("", "ec_riga")
        Assert.Equal("ORG074A ORG074B", String.Join(" ", aRighe.Select(Function(r) CLN__STD.NTSCStr(r!ec_codart))))
        Assert.Equal(3D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
