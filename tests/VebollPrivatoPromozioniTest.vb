Imports Xunit

''' <summary>
''' Two dialogs of FRMVEBOLL (behind the purchase check) whose answer goes into the DDT: FRMMGANPR, the personal data
''' of the private customer, opened as its account is typed; FRMMGPROA, the promotions of a new row's article.
''' </summary>
Public Class VebollPrivatoPromozioniTest
  Private Const Cliente As Integer = 97430001
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>Runs fAzione on the window strNome each time it shows (nVisto counts them), answering Yes to the messages.</summary>
  Private Class SuFinestra
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Private ReadOnly strNome As String
    Private ReadOnly fAzione As Action(Of Object)
    Private ReadOnly lstVisti As New List(Of Form)
    Public nVisto As Integer

    Public Sub New(ByVal n As String, ByVal f As Action(Of Object))
      strNome = n
      fAzione = f
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          f.DialogResult = DialogResult.Yes
        ElseIf f.Name = strNome AndAlso f.Visible AndAlso Not lstVisti.Contains(f) Then
          lstVisti.Add(f)
          nVisto += 1
          fAzione(f)
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Dispose()
    End Sub
  End Class

  Private Sub Pulisci()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'PV'", Ditta)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = 2026 AND mm_serie = 'PV'", Ditta)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = 'PV' AND tb_numcodl = 2026", Ditta)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'PRV743A'", Ditta)
    Sql("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = 'PRV743A'", Ditta)
    Sql("DELETE FROM tabtpro WHERE codditt = @p0 AND tb_codtpro IN (7431, 7432)", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9743")
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabcaum WHERE tb_codcaum", "tabtpbf WHERE tb_codtpbf", "tabpaga WHERE tb_codpaga"}
      Sql("DELETE FROM " & t & " = 9743")
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 IN (@p0, @p1) AND rp_nomprop IN (@p2, @p3)", "OPZIONI", "BSVEBOLL", "Abilita_Promozioni", "ApriAnagraficaPrivata")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
    Sql("UPDATE tabpeve SET tb_conclpriv = 0 WHERE codditt = @p0", Ditta)
  End Sub

  ''' <summary>The tables of a sale to the customer (payment 9743, list 1).</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    ' The company's document settings, which a new document reads (its registry, LeggiRegistroDoc).
    If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9743, 'IVA 743', 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_listino) VALUES (@p0, @p1, 'C', 'Clienti privati 743', 9743, 1)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'PRV743A', 'Articolo 743', 'PZ', 9743, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9743, 'Magazzino 743')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9743, 'Vendita 743', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9743, 'DDT 743', 9743, 9743)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9743, 'Rimessa 743')")
  End Sub

  ''' <summary>FRMVEBOLL on a new DDT of series PV.</summary>
  Private Function NuovoDdt(ByRef host As Form) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = "2026"
    frm.edSerieDoc.Text = "PV"
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>
  ''' The private customers' account (tabpeve.tb_conclpriv) typed in the head of a DDT, with the option that opens their
  ''' personal data: FRMMGANPR's data confirmed are the head's, and the head keeps the account with its payment.
  ''' </summary>
  <Fact>
  Public Sub ContoPrivatoDigitato_Conferma_ContoEPagamentoRestano()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using anpr As New SuFinestra("FRMMGANPR", Sub(f)
                                                f.edEt_andescr1.Text = "Anna Bianchi"
                                                f.edEt_ancitta.Text = "Pavia"
                                                f.cmdConferma.PerformClick()
                                              End Sub)
      Try
        Prepara()
        Sql("UPDATE tabpeve SET tb_conclpriv = @p1 WHERE codditt = @p0", Ditta, Cliente)
        Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", " ", "BSVEBOLL", "OPZIONI", ".", "ApriAnagraficaPrivata", "1", " ")
        frm = NuovoDdt(host)
        Digita(frm.edEt_conto, Cliente.ToString)
        frm.edEt_tipobf.Focus()
        Application.DoEvents()
        Assert.Equal(1, anpr.nVisto)
        Dim dtrT As DataRow = frm.oCleBoll.dttET.Rows(0)
        Assert.Equal("Anna Bianchi", NTSCStr(dtrT!et_andescr1))
        Assert.Equal(Cliente, NTSCInt(dtrT!et_conto))
        Assert.Equal(Cliente, NTSCInt(frm.edEt_conto.Text))
        Assert.Equal(9743, NTSCInt(dtrT!et_codpaga))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' An article with a promotion on the customer's list and one on another list: a new row asks FRMMGPROA, which lists
  ''' the first only; Annulla (no promotion) gives the list price, the promotion chosen its price.
  ''' </summary>
  <Fact>
  Public Sub Promozioni_NessunaScelta_PrezzoDiListino()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nPromo As Integer = -1
    Dim bScegli As Boolean = False
    Using proa As New SuFinestra("FRMMGPROA", Sub(f)
                                                nPromo = f.dttPromo.Rows.Count
                                                If bScegli Then f.cmdConferma.PerformClick() Else f.cmdAnnulla.PerformClick()
                                              End Sub)
      Try
        Prepara()
        Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES (@p0, @p1, @p2, @p2, @p3, @p4, @p5)", " ", "OPZIONI", ".", "Abilita_Promozioni", "-1", " ")
        Sql("INSERT INTO tabtpro (codditt, tb_codtpro, tb_destpro) VALUES (@p0, 7431, 'Promo 743 A'), (@p0, 7432, 'Promo 743 B')", Ditta)
        For Each r As Object() In New Object()() {New Object() {1, 0, 10D}, New Object() {1, 7431, 8D}, New Object() {2, 7432, 6D}}
          Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas, lc_datagg, lc_datscad)" &
              " VALUES (@p0, 'PRV743A', @p1, 0, 0, 0, @p2, 0, 0, ' ', 0, 0, @p3, 'N', 0, ' ', @p4, @p5)", Ditta, r(0), r(1), r(2), New Date(2000, 1, 1), New Date(2099, 12, 31))
        Next
        frm = NuovoDdt(host)
        Digita(frm.edEt_conto, Cliente.ToString)
        Digita(frm.edEt_tipobf, "9743")
        Digita(frm.edEt_magaz, "9743")
        Digita(frm.edEt_causale, "9743")
        frm.edEt_codpaga.Focus()
        Application.DoEvents()
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        For Each bScegli In New Boolean() {False, True}
          Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
          Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
          dtr!ec_codart = "PRV743A"
          dtr!ec_quant = 1
          Assert.Equal(1, nPromo)
          Assert.Equal(If(bScegli, 7431, 0), NTSCInt(dtr!ec_codtpro))
          Assert.Equal(If(bScegli, 8D, 10D), NTSCDec(dtr!ec_prezzo))
        Next
        Assert.Equal(2, proa.nVisto)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
