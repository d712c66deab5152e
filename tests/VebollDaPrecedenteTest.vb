Imports Xunit

''' <summary>
''' 141 FRMVEBOLL (opened behind the purchase check, as RunChild does next): "Nuovo documento da precedente" (Ctrl+F2)
''' on a saved DDT, its new number given in FRMVESEBO.
''' </summary>
Public Class VebollDaPrecedenteTest
  Private Const Serie As String = "DP"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 94700001
  Private Const Cod As Integer = 9471
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm"}, New String() {"movmag", "mm"}, New String() {"testmagc", "tm"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'VB47P'", Ditta)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM allole WHERE codditt = @p0 AND ao_annodoc = @p1 AND ao_seriedoc = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1", Ditta, "OO")
  End Sub

  ''' <summary>A customer, an article, a warehouse, a DDT's causal, payment and kind of note; DDT 1 of one row in the tables.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente precedente 47', @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VB47P', 'Articolo precedente 47', 'PZ', @p1, 'N')", Ditta, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 47')", Ditta, Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 47', -1, 1, 0, 0, 0, 'N', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'DDT precedente 47', @p1, @p1)", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (@p0, 'Pagamento 47', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", Cod)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_totdoc, tm_ccambiati, tm_flcont, tm_flprov)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, @p5, @p5, @p5, @p5, 'N', 0, 25.62, 1, 'N', 'N')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod)
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino, mm_acanno, mm_acnum, mm_accodiva)" &
        " VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VB47P', 'Articolo precedente 47', 'PZ', @p3, @p3, 2, 10.5, 21, @p3, 'S', 0, 0, 0)", Ditta, Anno, Serie, Cod)
  End Sub

  ''' <summary>
  ''' DDT 1 opened, Ctrl+F2 (Nuovo documento da precedente), number 2 given in FRMVESEBO and confirmed: the window holds
  ''' DDT 2 with DDT 1's customer and row, and only the message that the duplication ended.
  ''' </summary>
  <Fact>
  Public Sub DaPrecedente_NuovoDdtConLeRigheDelPrecedente()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim bDialogo As Boolean = False
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Application.DoEvents()
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = "FRMVESEBO" AndAlso f.Visible Then
                                     tmr.Stop()
                                     bDialogo = True
                                     CObj(f).edNumero.Text = "2"
                                     CObj(f).cmdOk.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frm.tlbNuovoDocDaPrec.PerformClick()
        End Using
        Application.DoEvents()
        Assert.True(bDialogo)
        Assert.Equal(New String() {"Duplicazione documento terminata"}, op.lstTesti.ToArray)
        Dim dtrT As DataRow = frm.oCleBoll.dttET.Rows(0)
        Assert.Equal(2, CLN__STD.NTSCInt(dtrT!et_numdoc))
        Assert.Equal(Cliente, CLN__STD.NTSCInt(dtrT!et_conto))
        Dim dtr As DataRow = Assert.Single(frm.oCleBoll.dttEC.Select("ec_codart <> ''"))
        Assert.Equal("VB47P", CLN__STD.NTSCStr(dtr!ec_codart))
        Assert.Equal(2D, CLN__STD.NTSCDec(dtr!ec_quant))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' DDT 1 with an attached object (allole), Ctrl+F2 with "No" to dropping the objects: DDT 2, saved, has its own
  ''' copy of the attachment (a number of the attachments' counter of its own), and DDT 1 keeps its.
  ''' </summary>
  <Fact>
  Public Sub DaPrecedente_DdtConAllegato_NuovoDdtNeHaLaCopia()
    Prepara()
    Sql("INSERT INTO allole (codditt, ao_progress, ao_tipo, ao_tipodoc, ao_annodoc, ao_seriedoc, ao_numdoc, ao_nomedoc) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
        Ditta, 947001, "O", "B", Anno, Serie, 1, "allegato47.pdf")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde With {.Risposta = DialogResult.No}
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Application.DoEvents()
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = "FRMVESEBO" AndAlso f.Visible Then
                                     tmr.Stop()
                                     CObj(f).edNumero.Text = "2"
                                     CObj(f).cmdOk.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frm.tlbNuovoDocDaPrec.PerformClick()
        End Using
        Application.DoEvents()
        Assert.Equal("Duplicazione documento terminata", op.lstTesti.Last)
        Assert.True(op.lstTesti.First.StartsWith("Sono presenti degli oggetti associati"), String.Join(" | ", op.lstTesti))
        Assert.Equal(2, op.lstTesti.Count)
        ' Saved behind the licence's expiry check (which refuses a new document without a key), as VebollFormTest saves.
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.CalcolaScadenzeStandard(False))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ao_numdoc, ao_progress, ao_progresl, ao_nomedoc FROM allole WHERE codditt = @p0 AND ao_tipodoc = @p1" &
                                                     " AND ao_annodoc = @p2 AND ao_seriedoc = @p3 ORDER BY ao_numdoc", CLE__APP.DBTIPO.DBAZI, Ditta, "B", Anno, Serie)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(947001, CLN__STD.NTSCInt(dtt.Rows(0)!ao_progress))
        Assert.Equal(2, CLN__STD.NTSCInt(dtt.Rows(1)!ao_numdoc))
        Assert.Equal("allegato47.pdf", CLN__STD.NTSCStr(dtt.Rows(1)!ao_nomedoc))
        Assert.NotEqual(947001, CLN__STD.NTSCInt(dtt.Rows(1)!ao_progress))
        Assert.Equal(CLN__STD.NTSCInt(dtt.Rows(1)!ao_progress), CLN__STD.NTSCInt(dtt.Rows(1)!ao_progresl))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A DDT whose row was typed in the grid (its other columns as the new row gives them), saved and opened again: Ctrl+F2
  ''' makes DDT 2 with its row, with only the message that the duplication ended.
  ''' </summary>
  <Fact>
  Public Sub DaPrecedente_RigaDigitataNellaGriglia_NuovoDdt()
    Prepara()
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        For Each c As Object() In New Object()() {New Object() {"et_conto", Cliente}, New Object() {"et_magaz", Cod}, New Object() {"et_causale", Cod}, New Object() {"et_tipobf", Cod}}
          oCle.dttET.Rows(0)(CStr(c(0))) = c(1)
        Next
        frm.tsBoll.SelectedTabPageIndex = 1
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        Application.DoEvents()
        VebollFinestreTest.ScriviRigaNuova(grid, "ec_codart", "VB47P")
        Assert.True(ScriviCella(grid, grid.CurrentCell.RowIndex, "ec_quant", "2"))
        frm.tsBoll.SelectedTabPageIndex = 0
        Application.DoEvents()
        ' Saved behind the licence's expiry check (which refuses a new document without a key), as VebollFormTest saves.
        Assert.True(oCle.CalcolaScadenzeStandard(False))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        frm.SetStato(0, False)
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Application.DoEvents()
        Dim nMsg As Integer = op.lstTesti.Count
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = "FRMVESEBO" AndAlso f.Visible Then
                                     tmr.Stop()
                                     CObj(f).edNumero.Text = "2"
                                     CObj(f).cmdOk.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          PremiTasto(frm.grRighe, Keys.Control Or Keys.F2)
        End Using
        Application.DoEvents()
        Assert.Equal(New String() {"Duplicazione documento terminata"}, op.lstTesti.Skip(nMsg).ToArray)
        Assert.Equal(2, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_numdoc))
        Assert.Equal("VB47P", CLN__STD.NTSCStr(Assert.Single(frm.oCleBoll.dttEC.Select("ec_codart <> ''"))!ec_codart))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on the number of the document to open (ZOOMDOCUMENTI): the documents of the type, year and series given, not one of
  ''' another type; the DDT picked opens.
  ''' </summary>
  <Fact>
  Public Sub ZoomNumero_DdtDellaSerie_ApreQuelloScelto()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_totdoc, tm_ccambiati, tm_flcont, tm_flprov)" &
        " SELECT codditt, tm_tipork, tm_anno, tm_serie, 2, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_totdoc, tm_ccambiati, tm_flcont, tm_flprov" &
        " FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2 AND tm_numdoc = 1", Ditta, Anno, Serie)
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc) VALUES (@p0, 'M', @p1, @p2, 3, @p3)", Ditta, Anno, Serie, New Date(Anno, 3, 2))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        Using z As New SceltaDaZoom("tm_numdoc", "2")
          Digita(frm.edNumDoc, "")
          PremiTasto(frm.edNumDoc, Keys.F5)
          Assert.Equal({"1", "2"}, z.lstCodici.ToArray)
        End Using
        Application.DoEvents()
        Assert.Equal(2, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_numdoc))
        Assert.Equal(Cliente, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_conto))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
