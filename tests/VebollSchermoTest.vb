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
  End Sub

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (codditt, tb_codciva, tb_aliq) VALUES (@p0, 9573, 22)", Ditta)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_citta, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente schermo 571', 'Via Larga 3', 'Lodi', 9573)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VEB571A', 'Articolo schermo A', 'PZ', 9573, 'N'), (@p0, 'VEB571B', 'Articolo schermo B', 'PZ', 9573, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9573, 'Magazzino 571')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9573, 'Vendita 571', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9573, 'DDT 571', 9573, 9573)", Ditta)
    Sql("INSERT INTO tabpaga (codditt, tb_codpaga, tb_despaga) VALUES (@p0, 9573, 'Rimessa 571')", Ditta)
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
  ''' payment); a warehouse that does not exist is refused with the code's message and the one typed before stays.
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
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleBoll, CLEVEBOLL).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        DigitaTesta(frm)
        Assert.Equal("Cliente schermo 571", CStr(frm.lbXx_conto.Text))
        Assert.Equal("Magazzino 571", CStr(frm.lbXx_magaz.Text))
        Assert.Equal("Vendita 571", CStr(frm.lbXx_causale.Text))
        Assert.Equal("Rimessa 571", CStr(frm.lbXx_codpaga.Text))
        frm.edEt_magaz.Text = ""
        Digita(frm.edEt_magaz, "9579")
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Assert.Contains("Codice magazzino 9579 non corretto", lstMsg)
        Assert.Equal(9573, CLN__STD.NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_magaz))
        Assert.Equal("Magazzino 571", CStr(frm.lbXx_magaz.Text))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
