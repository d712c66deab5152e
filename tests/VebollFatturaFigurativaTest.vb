Imports Xunit

''' <summary>
''' 141 FRMVEBOLL (opened behind the purchase check, as RunChild does next): a new "Fattura Imm. emessa" of a series whose
''' VAT register is a figurative invoices' one, and its Menù Testata "Aggiungi Corrispettivo a Fattura Figurativa".
''' </summary>
Public Class VebollFatturaFigurativaTest
  Private Const Serie As String = "FG"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 94120001
  Private Const Cod As Integer = 9412
  Private Const Registro As Integer = 41
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm"}, New String() {"movmag", "mm"}, New String() {"testmagc", "tm"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM tabduri WHERE codditt = @p0 AND tb_anno = @p1 AND tb_utipreg = 'V' AND tb_unumreg = @p2", Ditta, Anno, Registro)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'D'", Ditta)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>
  ''' A customer, the descriptive article D (the rows a receipt brings in are of it), the invoices' series of year Anno on sales register 41, a figurative invoices' register; the customer's
  ''' receipts 85 and 86 (paid in full, of 100 + 22 VAT; 85 with one row) and DDT 87, all of the same series.
  ''' </summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente figurativa 120', @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'D', 'Descrittivo', ' ', @p1, 'N')", Ditta, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 120')", Ditta, Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 120', -1, 1, 0, 0, 0, 'N', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'Fattura 120', @p1, @p1)", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (@p0, 'Pagamento 120', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", Cod)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog, tb_numflag, tb_numval) VALUES (@p0, 'A', @p1, @p2, 0, 'V', @p3)", Ditta, Serie, Anno, Registro)
    Sql("INSERT INTO tabduri (codditt, tb_anno, tb_utipreg, tb_unumreg, tb_ftfig) VALUES (@p0, @p1, 'V', @p2, 'S')", Ditta, Anno, Registro)
    For Each r As Object() In New Object()() {New Object() {"C", 85}, New Object() {"C", 86}, New Object() {"B", 87}}
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_codagen, tm_codagen2, tm_flfatt," &
          " tm_totdoc, tm_abbuono, tm_totomag, tm_resto, tm_pagato, tm_pagato2, tm_codiva_1, tm_imponib_1, tm_imposta_1, tm_ccambiati, tm_flcont, tm_flprov)" &
          " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p7, @p7, @p7, 'N', 0, 0, 0, 'N', 122, 0, 0, 0, 122, 0, @p7, 100, 22, 1, 'N', 'N')", Ditta, r(0), Anno, Serie, r(1), Cliente, New Date(Anno, 3, 2), Cod)
    Next
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino)" &
        " VALUES (@p0, 'C', @p1, @p2, 85, 1, 'D', 'Venduto al banco 120', 'PZ', @p3, @p3, 2, 50, 100, @p3, 'S')", Ditta, Anno, Serie, Cod)
  End Sub

  ''' <summary>A new invoice of the figurative series for the customer.</summary>
  Private Function NuovaFattura(ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "A"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim dtrET As DataRow = frm.oCleBoll.dttET.Rows(0)
    dtrET!et_conto = Cliente
    dtrET!et_magaz = Cod
    dtrET!et_causale = Cod
    dtrET!et_tipobf = Cod
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>
  ''' A new invoice of the figurative series for the customer, "Aggiungi Corrispettivo a Fattura Figurativa": the zoom lists the
  ''' customer's receipts only, not its DDT; receipt 85 picked comes in as a row of its VAT (100 at 22%) citing it, and its
  ''' sold row under it, with no message.
  ''' </summary>
  <Fact>
  Public Sub AggiungiCorrispettivo_RicevutaSceltaNelCorpo_DdtNonElencato()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovaFattura(host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(CBool(frm.tlbAggCorrFF.Visible))
        Using z As New SceltaDaZoom("tm_numdoc", "85")
          frm.tlbAggCorrFF.PerformClick()
          Assert.Equal(New String() {"85", "86"}, z.lstCodici.ToArray)
        End Using
        Application.DoEvents()
        Dim aRighe() As DataRow = oCle.dttEC.Select("", "ec_riga")
        Assert.Equal(2, aRighe.Length)
        Assert.Equal(Cod, CLN__STD.NTSCInt(aRighe(0)!ec_codiva))
        Assert.Equal(100D, CLN__STD.NTSCDec(aRighe(0)!ec_prezzo))
        Assert.StartsWith("Rif. corr. n.85/" & Serie, CLN__STD.NTSCStr(aRighe(0)!ec_descr))
        Assert.Equal("Venduto al banco 120", CLN__STD.NTSCStr(aRighe(1)!ec_descr))
        Assert.Equal(2D, CLN__STD.NTSCDec(aRighe(1)!ec_quant))
        Assert.Equal(CLN__STD.NTSCInt(aRighe(0)!ec_riga), CLN__STD.NTSCInt(aRighe(1)!ec_misura3))
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Both receipts picked (86 with a sold row of its own too): the rows come in numbered 1 to 4, each receipt's row followed by
  ''' its sold row, which points (ec_misura3) at the receipt's row.
  ''' </summary>
  <Fact>
  Public Sub AggiungiCorrispettivo_DueRicevute_RigheNumerate()
    Prepara()
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino)" &
        " VALUES (@p0, 'C', @p1, @p2, 86, 1, 'D', 'Venduto al banco 86', 'PZ', @p3, @p3, 1, 100, 100, @p3, 'S')", Ditta, Anno, Serie, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovaFattura(host)
        Using z As New SceltaDaZoom("tm_numdoc", "85", "86")
          frm.tlbAggCorrFF.PerformClick()
        End Using
        Application.DoEvents()
        Dim aRighe() As DataRow = DirectCast(frm.oCleBoll.dttEC, DataTable).Rows.Cast(Of DataRow).ToArray
        Assert.Equal(New Integer() {1, 2, 3, 4}, aRighe.Select(Function(r) CLN__STD.NTSCInt(r!ec_riga)).ToArray)
        Assert.Equal(New Integer() {0, 1, 0, 3}, aRighe.Select(Function(r) CLN__STD.NTSCInt(r!ec_misura3)).ToArray)
        Assert.True(op.lstTesti.Count = 0, String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' After the receipts came in (the invoice's rows locked), Ripristina and Apri of DDT 87 in the same window: DDT 87's Corpo page
  ''' offers Cancella riga, as in a window just opened.
  ''' </summary>
  <Fact>
  Public Sub AggiungiCorrispettivo_PoiApriDdt_CancellaRigaAttiva()
    Prepara()
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_stasino)" &
        " VALUES (@p0, 'B', @p1, @p2, 87, 1, 'D', 'Consegnato 87', 'PZ', @p3, @p3, 1, 100, 100, @p3, 'S')", Ditta, Anno, Serie, Cod)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovaFattura(host)
        Using z As New SceltaDaZoom("tm_numdoc", "85")
          frm.tlbAggCorrFF.PerformClick()
        End Using
        Application.DoEvents()
        frm.tlbRipristina.PerformClick()
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "87"
        frm.tlbApri.PerformClick()
        Application.DoEvents()
        frm.tsBoll.SelectedTabPageIndex = 1
        Application.DoEvents()
        Assert.True(CStr(frm.edNumDoc.Text) = "87" AndAlso DirectCast(frm.oCleBoll.dttEC, DataTable).Rows.Count = 1, String.Join(" | ", op.lstTesti))
        Assert.True(CBool(frm.tlbRecordCancella.Enabled))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
