Imports Xunit

''' <summary>
''' 141: the rows grid of the sales documents window FRMVEBOLL, opened behind the purchase check as RunChild does next:
''' the keys pressed while a cell of it is edited, and its rows copied and pasted.
''' </summary>
Public Class VebollGrigliaTest
  Private Const Serie As String = "GQ"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95744401
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'VEBGQA'", Ditta)
    Sql("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = 'VEBGQA'", Ditta)
    Sql("DELETE FROM sconti WHERE codditt = @p0 AND so_codart = 'VEBGQA'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9744")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9744", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9744")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9744", Ditta)
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>A customer, an article (priced 11 in list 1), a warehouse, a causal and a kind of note; an open order of the customer for 4 of the article at 10.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9744, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente griglia 744')", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VEBGQA', 'Articolo griglia', 'PZ', 9744, 'N')", Ditta)
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "(@p0, 'VEBGQA', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 11, 'N', 0, ' ')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9744, 'Magazzino 744')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9744, 'Vendita 744', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9744, 'DDT 744', 9744, 9744)", Ditta)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas, td_valuta, td_scorpo, td_tipobf, td_magaz, td_codpaga)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, @p3, @p4, 'C', 0, 'N', 9744, 9744, 0)", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'VEBGQA', 'Articolo griglia', 'PZ', 0, 9744, 4, 10, 40, 9744, 0, 0, 'C')", Ditta, Anno, Serie)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>A new DDT of the series for the customer, its order picked through Seleziona Ordini.</summary>
  Private Function NuovoDaOrdine(ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim dtrET As DataRow = frm.oCleBoll.dttET.Rows(0)
    dtrET!et_conto = Cliente
    dtrET!et_magaz = 9744
    dtrET!et_causale = 9744
    dtrET!et_tipobf = 9744
    Using z As New SceltaDaZoom("td_numord", "1")
      frm.tlbSelOrdini.PerformClick()
    End Using
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>F5 (Zoom) on the window: in the price lists' window (FRMMGLIST, modal) the list's price is confirmed as soon as it shows; the name of the window confirmed.</summary>
  Private Function ZoomConfermaListino(ByVal frm As Object) As String
    Dim strAperta As String = ""
    Using tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                               If f.GetType.Name = "FRMMGLIST" AndAlso f.Visible Then strAperta = f.GetType.Name : CObj(f).cmdConferma.PerformClick()
                             Next
                           End Sub
      tmr.Start()
      frm.tlbZoom.PerformClick()
    End Using
    Application.DoEvents()
    Return strAperta
  End Function

  ''' <summary>
  ''' F5 (Zoom) on the price cell of a row while its editor has the focus opens the price lists (FRMMGLIST): the grid counts
  ''' as focused while its cell editor is, and the window does not ask to stand on a row of the grid; the price confirmed there
  ''' stays in the row (the cell's editor, that still held the old price, does not write it back).
  ''' </summary>
  <Fact>
  Public Sub Zoom_CellaPrezzoInModifica_IlPrezzoSceltoResta()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDaOrdine(host)
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells("ec_prezzo")
        Assert.True(grid.BeginEdit(True))
        grid.EditingControl.Focus()
        Application.DoEvents()
        Assert.True(grid.EditingControl.Focused)
        Dim strAperta As String = ZoomConfermaListino(frm)
        Assert.DoesNotContain(op.lstTesti, Function(s) s.StartsWith("Posizionarsi prima"))
        Assert.Equal("FRMMGLIST", strAperta)
        Assert.False(grid.IsCurrentCellInEditMode AndAlso grid.CurrentCell.OwningColumn.Name = "ec_prezzo")
        Assert.Equal(11D, CLN__STD.NTSCDec(frm.grvRighe.GetRowCellValue(0, "ec_prezzo")))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' With the option OPZIONI\.\.\SconClCliDaList set to S (common, as Registro di Business keeps it), the program as its start
  ''' sets it up (company, then menu) gives a row whose price is taken from a list (not net) the list's discounts (sconti).
  ''' </summary>
  <Fact>
  Public Sub Zoom_PrezzoDaListinoConSconClCliDaList_PortaGliScontiDelListino()
    Prepara()
    Sql("INSERT INTO sconti (codditt, so_codart, so_conto, so_codtpro, so_coddest, so_daquant, so_clscar, so_scont1, so_scont2, so_scont3, so_scont4, so_scont5, so_scont6)" &
        " VALUES (@p0, @p1, @p2, @p2, @p2, @p2, @p2, @p3, @p4, @p2, @p2, @p2, @p2)", Ditta, "VEBGQA", 0, 10D, 5D)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p1, @p2, @p2, @p2, @p3, @p4)",
        "OPZIONI", ".", " ", "SconClCliDaList", "S")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDaOrdine(host)
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells("ec_prezzo")
        Application.DoEvents()
        Assert.Equal("FRMMGLIST", ZoomConfermaListino(frm))
        Assert.Equal(11D, CLN__STD.NTSCDec(frm.grvRighe.GetRowCellValue(0, "ec_prezzo")))
        Assert.Equal(10D, CLN__STD.NTSCDec(frm.grvRighe.GetRowCellValue(0, "ec_scont1")))
        Assert.Equal(5D, CLN__STD.NTSCDec(frm.grvRighe.GetRowCellValue(0, "ec_scont2")))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Sql("DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p1 AND rp_idut = @p2 AND rp_idaz = @p2 AND rp_idtdoc = @p2 AND rp_nomprop = @p3",
            "OPZIONI", ".", " ", "SconClCliDaList")
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 (Zoom) on the province of origin of a DDT's row (an issued document): the provinces' zoom (ZOOMTABPROV) lists
  ''' the provinces of the towns (comuni), and the one picked goes into the cell.
  ''' </summary>
  <Fact>
  Public Sub Zoom_ProvinciaDiOrigine_ProvinciaDeiComuni()
    Prepara()
    Sql("DELETE FROM comuni WHERE co_codcomu = 'Z97441'")
    Sql("INSERT INTO comuni (co_codcomu, co_denom, co_prov) VALUES ('Z97441', 'Comune griglia 744', 'ZQ')")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDaOrdine(host)
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells("ec_proorig")
        Application.DoEvents()
        Using z As New SceltaDaZoom("co_prov", "ZQ")
          frm.tlbZoom.PerformClick()
          Assert.Contains("ZQ", z.lstCodici)
        End Using
        Application.DoEvents()
        Assert.Equal("ZQ", CLN__STD.NTSCStr(frm.grvRighe.GetRowCellValue(0, "ec_proorig")))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Sql("DELETE FROM comuni WHERE co_codcomu = 'Z97441'")
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A new DDT from the customer's order with rows 2 (quantity 2) and 3 (quantity 3) added to its row 1 (quantity 4), on its Corpo page.</summary>
  Private Function NuovoDaOrdineDiTreRighe(ByRef host As Form) As Object
    For nRiga As Integer = 2 To 3
      Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
          " VALUES (@p0, 'R', @p1, @p2, 1, @p3, 'VEBGQA', 'Articolo griglia', 'PZ', 0, 9744, @p4, 10, @p5, 9744, 0, 0, 'C')", Ditta, Anno, Serie, nRiga, CDec(nRiga), CDec(nRiga * 10))
    Next
    Dim frm As Object = NuovoDaOrdine(host)
    frm.tsBoll.SelectedTabPageIndex = 1
    Application.DoEvents()
    frm.Activate()
    frm.grRighe.Focus()
    Return frm
  End Function

  ''' <summary>
  ''' Rows 1 and 3 of the DDT's three rows ticked in Sel. as a user ticks them (a click on the cell of row 1, Space on the cell of
  ''' row 3), Copia riga then Incolla righe: the two copies come in after the rows as rows 4 and 5.
  ''' </summary>
  <Fact>
  Public Sub IncollaRighe_PrimaETerzaSpuntate_CopieNumerateQuattroECinque()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDaOrdineDiTreRighe(host)
        Dim grid As DataGridView = frm.grRighe
        Dim nSel As Integer = grid.Columns("xx_sel").Index
        ' the focus goes to Sel. of row 2 (the grid scrolls to it), then row 1's cell is clicked and Space pressed on row 3's
        grid.CurrentCell = grid.Rows(1).Cells(nSel)
        Application.DoEvents()
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(nSel, 0, False)
        Clicca(grid, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2)
        grid.CurrentCell = grid.Rows(2).Cells(nSel)
        PremiTasto(grid, Keys.Space)
        frm.tlbCopiaRiga.PerformClick()
        frm.tlbIncollaRiga.PerformClick()
        Application.DoEvents()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.Equal(New Integer() {1, 2, 3, 4, 5}, oCle.dttEC.Select().Select(Function(r) CLN__STD.NTSCInt(r!ec_riga)).ToArray)
        Assert.Equal(New Decimal() {4D, 3D}, oCle.dttEC.Select("ec_riga > 3", "ec_riga").Select(Function(r) CLN__STD.NTSCDec(r!ec_quant)).ToArray)
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Seleziona\deseleziona le righe da esportare", twice (the rows from the order come with Sel. empty: the first clears it), on
  ''' the DDT's three rows, then a move to the first row: all three are ticked, and the untouched new row the order's import left under
  ''' them (the grid's new-item row) stays no row.
  ''' </summary>
  <Fact>
  Public Sub SelezionaDeseleziona_TreRighe_TutteSpuntateNessunaRigaInPiu()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDaOrdineDiTreRighe(host)
        frm.tlbSelectDeselect.PerformClick()
        frm.tlbSelectDeselect.PerformClick()
        Application.DoEvents()
        Dim grid As DataGridView = frm.grRighe
        grid.CurrentCell = grid.Rows(0).Cells("ec_codart")
        Application.DoEvents()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.Equal(New String() {"S", "S", "S"}, oCle.dttEC.Select("", "ec_riga").Select(Function(r) CLN__STD.NTSCStr(r!xx_sel)).ToArray)
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
