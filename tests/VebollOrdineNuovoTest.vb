Imports Xunit

''' <summary>
''' FRMVEBOLL's Seleziona Ordini on an order whose head holds the values a new order gets (the
''' defaults of SetTableDefaultValueFromDB: '' for text, 0 for numbers): the order's row comes in.
''' </summary>
Public Class VebollOrdineNuovoTest
  Private Const Serie As String = "O"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95800001
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = @p1 AND mm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'VEBONU1'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9582")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9581", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9581")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 9581", Ditta)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>The order head as a new order makes it: every column its default, then the order's own values.</summary>
  Private Sub TestataOrdineNuova(Optional ByVal lNumord As Integer = 1, Optional ByVal nMagimp As Integer = 0)
    Dim dtt As DataTable = Nothing
    oCld.GetTableStructure("testord", False, dtt)
    oCld.SetTableDefaultValueFromDB("TESTORD", dtt.DataSet)
    Dim dtr As DataRow = dtt.NewRow
    dtr!td_tipork = "R" : dtr!td_anno = Anno : dtr!td_serie = Serie : dtr!td_numord = lNumord : dtr!td_conto = Cliente
    dtr!td_datord = New Date(Anno, 3, 1) : dtr!td_flevas = "C" : dtr!td_scorpo = "N" : dtr!td_tipobf = 9581 : dtr!td_magaz = 9581
    dtr!td_magimp = nMagimp
    ' The port as the order's customer gives it (an_porto), a code the order keeps as text.
    dtr!td_porto = "0"
    Dim lstCol As New List(Of String), lstPar As New List(Of String), lstVal As New List(Of Object)
    For Each dc As DataColumn In dtt.Columns
      If dtr(dc) Is DBNull.Value Then Continue For
      lstCol.Add(dc.ColumnName) : lstPar.Add("@p" & lstVal.Count) : lstVal.Add(dtr(dc))
    Next
    Sql("INSERT INTO testord (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")", lstVal.ToArray)
  End Sub

  ''' <summary>The company's tables, a customer, an article and order 1 (its head as a new order makes it, a row of 5 VEBONU1).</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9582, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente ordine nuovo')", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VEBONU1', 'Articolo ordine nuovo', 'PZ', 9582, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9581, 'Magazzino ordine nuovo')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9581, 'Vendita ordine nuovo', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9581, 'DDT ordine nuovo', 9581, 9581)", Ditta)
    TestataOrdineNuova()
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 1, 1, 'VEBONU1', 'Articolo ordine nuovo', 'PZ', 0, 9581, 5, 2, 10, 9582, 0, 0, 'C')", Ditta, Anno, Serie)
  End Sub

  ''' <summary>The documents' screen with a new DDT of the customer, its head set as a user sets it.</summary>
  Private Function NuovoDdt(ByRef host As Form) As Object
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim oCle As CLEVEBOLL = frm.oCleBoll
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_magaz = 9581
    oCle.dttET.Rows(0)!et_causale = 9581
    oCle.dttET.Rows(0)!et_tipobf = 9581
    Return frm
  End Function

  <Fact>
  Public Sub SelezionaOrdini_TestataCoiValoriDiUnNuovoOrdine_RigaNelDdt()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Using z As New SceltaDaZoom("td_numord", "1")
          frm.tlbSelOrdini.PerformClick()
        End Using
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
        Dim dtr() As DataRow = oCle.dttEC.Select("ec_codart = 'VEBONU1'")
        Assert.Equal(1, dtr.Length)
        Assert.Equal(5D, CLN__STD.NTSCDec(dtr(0)!ec_quant))
        Assert.Equal(1, CLN__STD.NTSCInt(dtr(0)!ec_ornum))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Seleziona Ordini picking two orders, the second with a commitments warehouse (td_magimp) the DDT's head doesn't have:
  ''' the question lists it, and the operator's yes (keep the document's head) is kept for the rows (bMantieniDatiDiTestata).
  ''' </summary>
  <Fact>
  Public Sub SelezionaOrdini_MagazzinoImpegniDiverso_TestataMantenuta()
    Prepara()
    TestataOrdineNuova(2, 9581)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_fase, mo_magaz, mo_quant, mo_prezzo, mo_valore, mo_codiva, mo_quaeva, mo_coleva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 2, 1, 'VEBONU1', 'Articolo ordine nuovo', 'PZ', 0, 9581, 3, 2, 6, 9582, 0, 0, 'C')", Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Using z As New SceltaDaZoom("td_numord", "1", "2")
          frm.tlbSelOrdini.PerformClick()
        End Using
        Assert.Contains(op.lstTesti, Function(t) t.Contains("Codice magazzino impegni 9581"))
        Assert.Equal(2, oCle.dttEC.Select("ec_codart = 'VEBONU1'").Length)
        Assert.True(oCle.bMantieniDatiDiTestata)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
