Imports Xunit

''' <summary>
''' 176 (BNMGDOCU): the dialogs the documents' toolbars open with RunChild and read back, each through its caller's
''' button (FRMVEBOLL / FRMORGSOR opened behind the purchase check, as RunChild does next): a timer finds the dialog,
''' makes a choice and confirms it while the button's click runs; then the caller's document is read.
''' </summary>
Public Class MgdocuDialoghiRigheTest
  Private Const Serie As String = "M6"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 91760001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each strTab As String In New String() {"testmag|tm", "movmag|mm", "keymag|km", "testord|td", "movord|mo", "keyord|ko", "movmatr|mma"}
      Dim a() As String = strTab.Split("|"c)
      Sql("DELETE FROM " & a(0) & " WHERE codditt = @p0 AND " & a(1) & "_anno = @p1 AND " & a(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart LIKE 'MGD176%'", Ditta)
    Sql("DELETE FROM artkit WHERE codditt = @p0 AND ak_codart = 'MGD176K'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9761")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga IN (9761, 9762, 9763)", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum IN (9761, 9762)")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9761", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9761")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>
  ''' A customer, articles (S with serial numbers, K a kit of 2 A and 1 B), a plain warehouse (9761), one at a subcontractor
  ''' (9762, F), one of goods on approval (9763, V), an unloading causal (9761) and one from the subcontractor (9762, S).
  ''' </summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9761, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente 176', 9761)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gestmatr) VALUES (@p0, 'MGD176A', 'Articolo A', 'PZ', 9761, 'N', 'N')," &
        " (@p0, 'MGD176B', 'Articolo B', 'PZ', 9761, 'N', 'N'), (@p0, 'MGD176K', 'Kit', 'PZ', 9761, 'N', 'N'), (@p0, 'MGD176S', 'Con matricole', 'PZ', 9761, 'N', 'S')", Ditta)
    Sql("INSERT INTO artkit (codditt, ak_codart, ak_riga, ak_codfigli, ak_quant, ak_colli, ak_ump, ak_unmis) VALUES (@p0, 'MGD176K', 1, 'MGD176A', 2, 0, 'PZ', 'PZ'), (@p0, 'MGD176K', 2, 'MGD176B', 1, 0, 'PZ', 'PZ')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES (@p0, 9761, 'Magazzino 176', ' '), (@p0, 9762, 'Presso terzista 176', 'F'), (@p0, 9763, 'Visione 176', 'V')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES " &
        "(@p0, 9761, 'Scarico 176', -1, 0, 0, 0, 'N', 'U'), (@p0, 9762, 'Scarico dal terzista 176', -1, 0, 0, 0, 'N', 'S')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9761, 'DDT 176', 9761, 9761)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9761, 'Pagamento 176')")
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>
  ''' An earlier document's line nNum/1 of article strCodart in warehouse nMagaz with its stock key (km_carscar 1): a load
  ''' kept at a subcontractor (strLink "cl") or on approval ("cv") names itself in mm_cl* / mm_cv*, as the save sets them.
  ''' </summary>
  Private Sub Movimento(ByVal nNum As Integer, ByVal strCodart As String, ByVal nMagaz As Integer, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal strLink As String)
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_valuta, tm_scorpo, tm_coddest) VALUES (@p0, 'B', @p1, @p2, @p3, @p4, @p5, 0, 'N', 0)",
        Ditta, Anno, Serie, nNum, New Date(Anno, 2, 5), Cliente)
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_unmis, mm_quant, mm_prezzo, mm_prezvalc, mm_preziva," &
        " mm_scont1, mm_scont2, mm_scont3, mm_scont4, mm_scont5, mm_scont6, mm_codiva, mm_commeca, mm_lotto, mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga," &
        " mm_cvtipo, mm_cvanno, mm_cvserie, mm_cvnum, mm_cvriga) VALUES (@p0, 'B', @p1, @p2, @p3, 1, @p4, 0, @p5, 'PZ', @p6, @p7, 0, 0, 10, 0, 0, 0, 0, 0, 9761, 0, 0," &
        " 'B', @p1, @p2, @p8, 1, 'B', @p1, @p2, @p9, 1)", Ditta, Anno, Serie, nNum, strCodart, nMagaz, dQuant, dPrezzo, If(strLink = "cl", nNum, 0), If(strLink = "cv", nNum, 0))
    Sql("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_magaz, km_fase, km_carscar, km_commeca, km_conto, km_causale) VALUES (@p0, 'B', @p1, @p2, @p3, 1, @p4, @p5, 0, 1, 0, @p6, 0)",
        Ditta, Anno, Serie, nNum, strCodart, nMagaz, Cliente)
  End Sub

  ''' <summary>A new DDT on FRMVEBOLL in warehouse nMagaz with causal nCausale and rows of the given articles and quantities, its rows' grid focused.</summary>
  Private Function NuovoDdt(ByRef host As Form, ByVal nMagaz As Integer, ByVal nCausale As Integer, ByVal ParamArray aRighe() As Object) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim oCle As CLEVEBOLL = frm.oCleBoll
    With oCle.dttET.Rows(0)
      !et_conto = Cliente
      !et_tipobf = 9761
      !et_magaz = nMagaz
      !et_causale = nCausale
    End With
    For i As Integer = 0 To aRighe.Length - 1 Step 2
      Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
      Dim n As Integer = oCle.dttEC.Rows.Count - 1
      oCle.dttEC.Rows(n)!ec_codart = aRighe(i)
      oCle.dttEC.Rows(n)!ec_quant = aRighe(i + 1)
      Assert.True(oCle.RecordSalva(n, False, Nothing))
    Next
    FocusGriglia(frm, frm.tsBoll)
    Return frm
  End Function

  Private Sub FocusGriglia(ByVal frm As Object, ByVal ts As DevExpress.XtraTab.XtraTabControl)
    Dim grid As DataGridView = frm.grRighe
    For i As Integer = 0 To ts.TabPages.Count - 1
      If ts.TabPages(i).Contains(grid) Then ts.SelectedTabPageIndex = i
    Next
    Application.DoEvents()
    grid.Focus()
    If grid.Rows.Count > 0 AndAlso Not grid.Rows(0).IsNewRow Then grid.CurrentCell = grid.Rows(0).Cells(0)
    Application.DoEvents()
  End Sub

  ''' <summary>Clicks bar item tlb of frm; while it runs the dialog strDialogo is handed to fnScelta (which confirms it).</summary>
  Private Function ClickConDialogo(ByVal frm As Object, ByVal tlb As Object, ByVal strDialogo As String, ByVal fnScelta As Action(Of Object)) As Boolean
    Dim bAperto As Boolean = False
    Using tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Name = strDialogo AndAlso f.Visible Then
                                 tmr.Stop()
                                 bAperto = True
                                 fnScelta(f)
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      tlb.PerformClick()
    End Using
    Return bAperto
  End Function

  ''' <summary>
  ''' An order row's earlier conditions (FRMORGSOR's "precedenti movimenti"): FRMMGGRSC lists the customer's earlier DDT
  ''' line of the article with its price and discount; picked, the order row takes them.
  ''' </summary>
  <Fact>
  Public Sub PrecedentiCondizioni_DaOrdine_RiportateSullaRiga()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Movimento(700, "MGD176A", 9761, 3, 12.5D, "")
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9761
        Dim dtr As DataRow = oCle.dttEC.NewRow
        oCle.dttEC.Rows.Add(dtr)
        dtr!codditt = Ditta
        dtr!ec_codart = "MGD176A"
        dtr!ec_magaz = 9761
        dtr!ec_quant = 1
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        FocusGriglia(frm, frm.tsGsor)
        Dim nRighe As Integer = -1
        Assert.True(ClickConDialogo(frm, frm.tlbPrecMov, "FRMMGGRSC", Sub(f)
                                                                         nRighe = f.grvPrec.RowCount
                                                                         f.cmdConferma.PerformClick()
                                                                       End Sub))
        Assert.Equal(1, nRighe)
        Assert.Equal(12.5D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_prezzo))
        Assert.Equal(10D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_scont1))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A DDT unloading 4 from the subcontractor (9762): "bolle di conto lavoro" opens FRMMGHLCL with the open load of 10
  ''' proposed; the load picked is the row's subcontracting link.
  ''' </summary>
  <Fact>
  Public Sub ContoLavoro_CaricoScelto_CollegatoAllaRiga()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Movimento(900, "MGD176A", 9762, 10, 0, "cl")
        frm = NuovoDdt(host, 9762, 9762, "MGD176A", 4D)
        Dim dSaldo As Decimal = -1
        Assert.True(ClickConDialogo(frm, frm.tlbBolleCtoLav, "FRMMGHLCL", Sub(f)
                                                                              dSaldo = f.edQuant.TextDec
                                                                              f.cmdConferma.PerformClick()
                                                                            End Sub))
        Assert.Equal(10D, dSaldo)
        Dim dtr As DataRow = frm.oCleBoll.dttEC.Rows(0)
        Assert.Equal("B", CLN__STD.NTSCStr(dtr!ec_cltipo))
        Assert.Equal(900, CLN__STD.NTSCInt(dtr!ec_clnum))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr!ec_clriga))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Two serial-numbered pieces the customer holds on approval (line 800/1 in 9763, serials SN1, SN2): "bolle di conto
  ''' visione" opens FRMMGHLCV; the line marked (its 2 proposed) and SN2 ticked, the DDT gets the row with the approval link
  ''' and that serial number.
  ''' </summary>
  <Fact>
  Public Sub ContoVisione_RigaEMatricolaScelte_NelDocumento()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Movimento(800, "MGD176S", 9763, 2, 0, "cv")
        Sql("INSERT INTO movmatr (codditt, mma_tipork, mma_anno, mma_serie, mma_numdoc, mma_riga, mma_rigaa, mma_matric, mma_quant) VALUES (@p0, 'B', @p1, @p2, 800, 1, 1, 'SN1', 1), (@p0, 'B', @p1, @p2, 800, 1, 2, 'SN2', 1)",
            Ditta, Anno, Serie)
        frm = NuovoDdt(host, 9763, 9761)
        Assert.True(ClickConDialogo(frm, frm.tlbBolleCtoVis, "FRMMGHLCV", Sub(f)
                                                                              f.dttSaldi.Rows(0)!xx_selez = "S"
                                                                              f.dttMatr.Select("xxx_matric = 'SN2'")(0)!xx_selez = "S"
                                                                              f.cmdConferma.PerformClick()
                                                                            End Sub))
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.Equal(1, oCle.dttEC.Rows.Count)
        Dim dtr As DataRow = oCle.dttEC.Rows(0)
        Assert.Equal("MGD176S", CLN__STD.NTSCStr(dtr!ec_codart))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtr!ec_quant))
        Assert.Equal(800, CLN__STD.NTSCInt(dtr!ec_cvnum))
        Dim dttMatr As DataTable = oCle.dsShared.Tables("MOVMATR")
        Assert.Equal(1, dttMatr.Rows.Count)
        Assert.Equal("SN2", CLN__STD.NTSCStr(dttMatr.Rows(0)!mma_matric))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A van-sales DDT (the company's van-sales module taken as on, behind its check) holding 1 A: "integra righe" opens
  ''' FRMVEADRG; 3 kits K loaded (2 A and 1 B each) and confirmed, A becomes 7 and a row of 3 B is added.
  ''' </summary>
  <Fact>
  Public Sub IntegraRighe_DaKit_QuantitaAggiunte()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, 9761, 9761, "MGD176A", 1D)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        oCle.lModuliDittaDitt = oCle.lModuliDittaDitt Or 65536
        Assert.True(ClickConDialogo(frm, frm.tlbIntegraRighe, "FRMVEADRG", Sub(f)
                                                                               f.edAk_codart.Text = "MGD176K"
                                                                               f.edNumKit.Text = "3"
                                                                               f.cmdCarica.PerformClick()
                                                                               f.cmdConferma.PerformClick()
                                                                             End Sub))
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        Assert.Equal(7D, CLN__STD.NTSCDec(oCle.dttEC.Select("ec_codart = 'MGD176A'")(0)!ec_quant))
        Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Select("ec_codart = 'MGD176B'")(0)!ec_quant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
