Imports Xunit

''' <summary>
''' 141 FRMVEBOLL driven by hand (opened behind the purchase check, as RunChild does next): a new DDT's head typed on the
''' keyboard, its side panel (FRM__WING, BN__WING), its rows typed in the grid, its save and its transport sheet.
''' </summary>
Public Class VebollSchermoTest
  Private Const Serie As String = "X"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95710001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('VEB571A', 'VEB571B')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9573")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9573", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9573")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9573", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9573")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM tabvett WHERE codditt = @p0 AND tb_codvett = 9573", Ditta)
    Sql("DELETE FROM schetrasp WHERE codditt = @p0 AND sct_tipork = 'B' AND sct_anno = @p1 AND sct_serie = @p2", Ditta, Anno, Serie)
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9573, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_citta, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente schermo 571', 'Via Larga 3', 'Lodi', 9573)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VEB571A', 'Articolo schermo A', 'PZ', 9573, 'N'), (@p0, 'VEB571B', 'Articolo schermo B', 'PZ', 9573, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9573, 'Magazzino 571')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9573, 'Vendita 571', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9573, 'DDT 571', 9573, 9573)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9573, 'Rimessa 571')")
    Sql("INSERT INTO tabvett (codditt, tb_codvett, tb_desvett) VALUES (@p0, 9573, 'Trasporti 571')", Ditta)
  End Sub

  ''' <summary>The window behind the purchase check, New pressed for a DDT of year Anno, series Serie.</summary>
  Private Function ApriNuovo(ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>The head typed on the keyboard as a user does: customer, kind of note, warehouse, causal.</summary>
  Private Sub DigitaTesta(ByVal frm As Object)
    Digita(frm.edEt_conto, Cliente.ToString)
    Digita(frm.edEt_tipobf, "9573")
    Digita(frm.edEt_magaz, "9573")
    Digita(frm.edEt_causale, "9573")
    frm.edEt_codpaga.Focus()
    Application.DoEvents()
  End Sub

  Private Sub Attendi(ByVal fnFatto As Func(Of Boolean))
    Dim t0 As Date = Now
    Do While Not fnFatto() AndAlso (Now - t0).TotalSeconds < 3
      Application.DoEvents()
      Threading.Thread.Sleep(20)
    Loop
  End Sub

  ''' <summary>
  ''' New without the NoWing option: the side panel FRM__WING opens beside the document, and the customer typed in the
  ''' head shows there (its name and address, its payment).
  ''' </summary>
  <Fact>
  Public Sub Nuovo_PannelloLaterale_MostraIlCliente()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriNuovo(host)
        Assert.Equal(1, frm.pnChildWing.Controls.Count)
        Dim frmWing As Object = frm.pnChildWing.Controls(0)
        Assert.Equal("FRM__WING", frmWing.GetType.Name)
        DigitaTesta(frm)
        Attendi(Function() CStr(frmWing.lbXx_conto.Text) <> "")
        Dim strConto As String = frmWing.lbXx_conto.Text
        Assert.Contains("Cliente schermo 571", strConto)
        Assert.Contains("Via Larga 3", strConto)
        Assert.Contains("Rimessa 571", strConto)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The codes typed in the head show their descriptions beside them (customer, warehouse, causal, the customer's
  ''' payment); a warehouse the table lacks is refused: the head keeps its warehouse and its description.
  ''' </summary>
  <Fact>
  Public Sub Testa_CodiciDigitati_MostranoLeDescrizioni()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = ApriNuovo(host)
        DigitaTesta(frm)
        Assert.Equal("Cliente schermo 571", CStr(frm.lbXx_conto.Text))
        Assert.Equal("Magazzino 571", CStr(frm.lbXx_magaz.Text))
        Assert.Equal("Vendita 571", CStr(frm.lbXx_causale.Text))
        Assert.Equal("Rimessa 571", CStr(frm.lbXx_codpaga.Text))
        frm.edEt_magaz.Text = ""
        Digita(frm.edEt_magaz, "9579")
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Assert.Equal(9573, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_magaz))
        Assert.Equal("Magazzino 571", CStr(frm.lbXx_magaz.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The customer's name typed where its code goes: the customers whose name holds it are listed under the field (the
  ''' window's autocompletion, through the table configuration); Down and Enter put the code, whose name then shows.
  ''' </summary>
  <Fact>
  Public Sub Testa_NomeDigitatoNelCodice_ProponeIlCliente()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = ApriNuovo(host)
        Digita(frm.edEt_conto, "e schermo")
        Dim lb As ListBox = CType(frm, Form).Controls.Find("lbAutocompletamento", True).OfType(Of ListBox).FirstOrDefault
        Assert.NotNull(lb)
        Assert.True(lb.Visible)
        Assert.Equal(New String() {Cliente & " - Cliente schermo 571"}, lb.Items.Cast(Of String).ToArray)
        PremiTasto(frm.edEt_conto, Keys.Down)
        PremiTasto(frm.edEt_conto, Keys.Enter)
        Application.DoEvents()
        Assert.False(lb.Visible)
        Assert.Equal(Cliente, CLN__STD.NTSCInt(frm.edEt_conto.Text))
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Assert.Equal("Cliente schermo 571", CStr(frm.lbXx_conto.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>The transport by carrier typed in the head (kind "Vettore", the carrier's code).</summary>
  Private Sub DigitaVettore(ByVal frm As Object)
    frm.cbEt_acuradi.Focus()
    frm.cbEt_acuradi.SelectedValue = "V"
    Digita(frm.edEt_vettor, "9573")
    frm.edEt_codpaga.Focus()
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' A DDT transported by carrier: the toolbar's transport sheet opens FRMMGSCTR with the carrier and the date proposed;
  ''' filled and confirmed, the sheet is the document's; behind the licence's expiry check (which refuses a new document
  ''' without a key) the data class writes it with the DDT.
  ''' </summary>
  <Fact>
  Public Sub SchedaTrasporto_CompilataDallaBarra_SalvataColDocumento()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strVettoreProposto As String = Nothing
    Using op As New OperatoreCheRisponde
      Using tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If f.Name = "FRMMGSCTR" AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim fs As Object = f
                                   strVettoreProposto = fs.lbXx_vettcod.Text
                                   fs.edEt_committ.Text = "Cliente schermo 571"
                                   fs.edEt_luogocar.Text = "Lodi"
                                   fs.edEt_luogosca.Text = "Pavia"
                                   fs.cmdConferma.PerformClick()
                                   Exit For
                                 End If
                               Next
                             End Sub
        Try
          Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
          frm = ApriNuovo(host)
          DigitaTesta(frm)
          DigitaVettore(frm)
          Dim oCle As CLEVEBOLL = frm.oCleBoll
          tmr.Start()
          frm.tlbSchedatrasporto.PerformClick()
          Assert.Equal("Trasporti 571", strVettoreProposto)
          Dim dtt As DataTable = oCle.dsShared.Tables("SCHETRASP")
          Assert.Equal(1, dtt.Rows.Count)
          Assert.Equal(9573, CLN__STD.NTSCInt(dtt.Rows(0)!et_vettor))
          Assert.Equal("Pavia", CLN__STD.NTSCStr(dtt.Rows(0)!et_luogosca))
          ' The save asks for the sheet no more.
          Dim bBlocca As Boolean = True
          Assert.False(oCle.CheckAperturaSchetrasp(True, bBlocca))
          Assert.False(bBlocca)
          Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
          dtt = oCld.OpenRecordsetPar("SELECT sct_vettor, sct_committ, sct_luogocar, sct_luogosca FROM schetrasp WHERE codditt = @p0 AND sct_tipork = 'B' AND sct_anno = @p1 AND sct_serie = @p2",
                                      CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
          Assert.Equal(1, dtt.Rows.Count)
          Assert.Equal(9573, CLN__STD.NTSCInt(dtt.Rows(0)!sct_vettor))
          Assert.Equal("Cliente schermo 571", CLN__STD.NTSCStr(dtt.Rows(0)!sct_committ))
          Assert.Equal("Lodi", CLN__STD.NTSCStr(dtt.Rows(0)!sct_luogocar))
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' The save's check of the transport sheet: a DDT not transported by carrier asks for none (and the toolbar says why);
  ''' by carrier without its carrier the save stops with the code's message; with it, and no sheet yet, the save asks for it.
  ''' </summary>
  <Fact>
  Public Sub SchedaTrasporto_ControlloDelSalvataggio()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = ApriNuovo(host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        DigitaTesta(frm)
        Dim bBlocca As Boolean = True
        Assert.False(oCle.CheckAperturaSchetrasp(True, bBlocca))
        Assert.False(bBlocca)
        Assert.False(oCle.CheckAperturaSchetrasp(False, False))
        Assert.Contains("La scheda di trasporto si compila per il trasporto a cura del vettore.", lstMsg)
        frm.cbEt_acuradi.Focus()
        frm.cbEt_acuradi.SelectedValue = "V"
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Assert.False(oCle.CheckAperturaSchetrasp(True, bBlocca))
        Assert.True(bBlocca)
        Assert.Contains("Trasporto a cura del vettore: indicare il vettore.", lstMsg)
        DigitaVettore(frm)
        Assert.True(oCle.CheckAperturaSchetrasp(True, bBlocca))
        Assert.False(bBlocca)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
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

  ''' <summary>
  ''' Two rows typed in the grid by article code, each then its quantity in the next cell clicked: the typing stays in
  ''' the cell clicked, each row gets its article's description, and behind the licence's expiry check the data class
  ''' writes the DDT with both rows.
  ''' </summary>
  <Fact>
  Public Sub Righe_DigitateNellaGriglia_Salvate()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = ApriNuovo(host)
        DigitaTesta(frm)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        Application.DoEvents()
        For Each r As Object() In New Object()() {New Object() {"VEB571A", "2"}, New Object() {"VEB571B", "3"}}
          DigitaCella(grid, -1, "ec_codart", CStr(r(0)))
          Dim nRiga As Integer = grid.CurrentCell.RowIndex
          DigitaCella(grid, nRiga, "ec_quant", CStr(r(1)))
          Assert.Equal("ec_quant", grid.Columns(grid.CurrentCell.ColumnIndex).DataPropertyName)
          Assert.Equal(CStr(r(1)), grid.EditingControl.Text)
        Next
        frm.tsBoll.SelectedTabPageIndex = 0
        Application.DoEvents()
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        Assert.Equal("VEB571A", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
        Assert.Equal("Articolo schermo A", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_descr))
        Assert.Equal(2D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_quant))
        Assert.Equal("VEB571B", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_codart))
        Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_quant))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mm_codart, mm_quant FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2 ORDER BY mm_riga",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal("VEB571A", CLN__STD.NTSCStr(dtt.Rows(0)!mm_codart))
        Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(1)!mm_quant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The button F9 of Magazzino asks for the program the menu names for the warehouses (tabmaga), FRMMGMAGA of BNMGMAGA:
  ''' its module is not in the licence, so the purchase check answers for it by its menu name.
  ''' </summary>
  <Fact>
  Public Sub Magazzino_F9_ChiedeIlProgrammaDelMenu()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
        frm = ApriNuovo(host)
        Digita(frm.edEt_magaz, "9573")
        Clicca(BottoniDi(frm.edEt_magaz).Single(Function(b) b.Text = "F9"), 4)
        Assert.Contains("'Magazzini/depositi/terzisti'", Assert.Single(op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
