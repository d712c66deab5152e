Imports Xunit

''' <summary>
''' 141 FRMVEBOLL (opened behind the purchase check, as RunChild does next): "Nuovo da FE" on a new invoice, shown with bit
''' 262144 of the extended module mask (set here, not in the licence), opens FRMVENUFE on the customer's e-invoices
''' (fetestmag/femovmag); Prosegui on the one chosen loads its rows (CLDVEBOLL.Nufe_ApriCorpoFattElettr).
''' </summary>
Public Class VebollNuovoDaFeTest
  Private Const Serie As String = "NF"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 94711901
  Private Const Cod As Integer = 9119
  Private Const Articolo As String = "VB119FE"
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm"}, New String() {"movmag", "mm"}, New String() {"testmagc", "tm"}, New String() {"fetestmag", "tm"}, New String() {"femovmag", "mm"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = @p1", Ditta, Articolo)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_liv2 = 'RECENT' AND rp_nomprop IN ('VisualizzaCastelletto', 'StampaVideoFE', 'ConsideraDifferiti')")
  End Sub

  ''' <summary>A customer, an article, a warehouse, an invoice's causal, kind and payment; e-invoice 1 of the customer with one row of the article.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente FE 119', @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gesfasi) VALUES (@p0, @p1, 'Articolo FE 119', 'PZ', @p2, 'N', 'N')", Ditta, Articolo, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 119')", Ditta, Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 119', -1, 1, 0, 0, 0, ' ', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'Fattura 119', @p1, @p1)", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
        "VALUES (@p0, 'Pagamento 119', 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", Cod)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO fetestmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datadoc, tm_tipodoc, tm_numerodoc, tm_divisa) VALUES (@p0, '+', @p1, @p2, 1, @p3, @p4, 'TD01', 'FE119/1', 'EUR')",
        Ditta, Anno, Serie, Cliente, Today.AddDays(-1))
    Sql("INSERT INTO femovmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codartbus, mm_desart, mm_quant, mm_unmis, mm_przun, mm_prztot, mm_aliq, mm_codivabus, mm_fasebus)" &
        " VALUES (@p0, '+', @p1, @p2, 1, 1, @p3, 'Riga FE 119', 3, 'PZ', 10, 30, '22', @p4, 0)", Ditta, Anno, Serie, Articolo, Cod)
  End Sub

  ''' <summary>
  ''' New invoice for the customer, "Nuovo da FE", the customer's e-invoice chosen in FRMVENUFE and Prosegui: the window's
  ''' grid of the e-invoice's rows holds its row, with the article, quantity and the document's warehouse; Conferma brings it into
  ''' the document.
  ''' </summary>
  <Fact>
  Public Sub NuovoDaFe_Prosegui_RigaDellaFatturaElettronica()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstCodart As New List(Of String)
    Dim lstRighe As New List(Of String)
    Dim strErr As String = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        Dim oApp As CLE__APP = frm.oApp
        oApp.ActKey.ModuliSupExtAzienda = oApp.ActKey.ModuliSupExtAzienda Or 262144
        frm.cbTipoDoc.SelectedValue = "A"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Digita(frm.edEt_conto, Cliente.ToString)
        For Each ed As Object In New Object() {frm.edEt_tipobf, frm.edEt_magaz, frm.edEt_causale}
          Digita(ed, Cod.ToString)
        Next
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Assert.True(frm.tlbNuovoDaFE.Visible)
        Dim nMsg As Integer = op.lstTesti.Count
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Name = "FRMVENUFE" AndAlso f.Visible Then
                                     Dim fe As Object = f
                                     Dim grid As DataGridView = fe.grTesta
                                     If grid.Rows.Count = 0 Then Exit For
                                     tmr.Stop()
                                     Try
                                       ' The user's choice: the e-invoice's row in the list, then Prosegui.
                                       grid.Focus()
                                       grid.CurrentCell = grid.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                                       Application.DoEvents()
                                       fe.cmdProsegui.PerformClick()
                                       Application.DoEvents()
                                       Dim grFe As DataGridView = fe.grRigheFE
                                       If grFe.Visible Then
                                         For Each r As DataGridViewRow In grFe.Rows
                                           Dim dtr As DataRow = DirectCast(r.DataBoundItem, DataRowView).Row
                                           lstCodart.Add(CLN__STD.NTSCStr(dtr!xx_fecodart))
                                           lstRighe.Add(CLN__STD.NTSCStr(dtr!xx_fedesart) & "|" & CLN__STD.NTSCDec(dtr!xx_fequant).ToString & "|" & CLN__STD.NTSCInt(dtr!xx_femagaz).ToString)
                                         Next
                                       End If
                                       ' Conferma goes on; the file of its notes is not opened.
                                       op.AllaDomanda = Sub(b) If op.lstTesti.Count > nMsg + 1 Then op.Risposta = DialogResult.No
                                       fe.cmdConferma.PerformClick()
                                       Application.DoEvents()
                                     Catch ex As Exception
                                       strErr = ex.ToString
                                     Finally
                                       If f.Visible Then fe.cmdAnnulla.PerformClick()
                                     End Try
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frm.tlbNuovoDaFE.PerformClick()
        End Using
        Application.DoEvents()
        Assert.Null(strErr)
        Dim lstMsg As List(Of String) = op.lstTesti.Skip(nMsg).ToList
        ' Only the question of the orders' auto-link, which Prosegui asks (no open orders here), and Conferma's two.
        Assert.True(lstMsg.Count = 3 AndAlso lstMsg(0).StartsWith("L'autocollegamento") AndAlso lstMsg(1).EndsWith("Proseguire?") AndAlso
                    lstMsg(2).StartsWith("Visualizzare il file"), String.Join(" | ", lstMsg))
        Assert.Equal(New String() {Articolo}, lstCodart.ToArray)
        Assert.Equal(New String() {"Riga FE 119|3|" & Cod.ToString}, lstRighe.ToArray)
        ' Conferma: the row is the new document's.
        Dim dttEc As DataTable = frm.oCleBoll.dttEC
        Assert.Equal(New String() {Articolo & "|3"}, dttEc.Rows.Cast(Of DataRow).Where(Function(r) r.RowState <> DataRowState.Deleted) _
                     .Select(Function(r) CLN__STD.NTSCStr(r!ec_codart) & "|" & CLN__STD.NTSCDec(r!ec_quant).ToString).ToArray)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
