Imports Xunit

''' <summary>
''' What FRMVEBOLL (behind the purchase check) does on its entity's events as a DDT is typed: the subcontracting
''' warehouse proposed by the account and kind (ProponiMagazzinoCLav), and a row's code that is no article, taken from
''' the suppliers' catalogue (SelCatForn, FRMMGCACL) or chosen among the articles it begins (SELCODART:, FRM__ARTI); a
''' destination the customer lacks, refused (FRMVEBOLL_F too).
''' </summary>
Public Class VebollEventiEntitaTest
  Private Const Cliente As Integer = 97480001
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
    Public lstTesti As New List(Of String)

    Public Sub New(ByVal n As String, ByVal f As Action(Of Object))
      strNome = n
      fAzione = f
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
          lstTesti.Add(If(fi Is Nothing, "", CStr(fi.GetValue(f))))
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
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (@p1, @p2, @p3)", Ditta, Cliente, Cliente + 1, Cliente + 2)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('Z748A', 'Z748B', 'F748X')", Ditta)
    Sql("DELETE FROM artest WHERE codditt = @p0 AND ae_codartf = 'F748X'", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9748")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga IN (9748, 9749)", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9748")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf IN (9748, 9749)", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9748")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1", Ditta, Cliente)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
  End Sub

  ''' <summary>
  ''' FRMVEBOLL on a new DDT of series EV for the customer, whose goods lie in its own warehouse 9749; kind 9748 plain,
  ''' kind 9749 with the customer's warehouse as the document's (tb_magazcl M).
  ''' </summary>
  Private Function NuovoDdt(ByRef host As Form, Optional ByVal frmNuova As Form = Nothing) As Object
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    ' The company's document settings, which a new document reads (its registry, LeggiRegistroDoc).
    If oCld.OpenRecordsetPar("SELECT codditt FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9748, 'IVA 748', 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente 748', 9748), (@p0, @p2, 'F', 'Fornitore 748 A', 9748), (@p0, @p3, 'F', 'Fornitore 748 B', 9748)",
        Ditta, Cliente, Cliente + 1, Cliente + 2)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto, tb_flclavo) VALUES (@p0, 9748, 'Magazzino 748', 0, ' '), (@p0, 9749, 'Presso cliente 748', @p1, 'C')", Ditta, Cliente)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9748, 'Vendita 748', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz, tb_magazcl) VALUES (@p0, 9748, 'DDT 748', 9748, 9748, 'N'), (@p0, 9749, 'DDT presso cliente 748', 9748, 0, 'M')", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9748, 'Rimessa 748')")
    Dim frm As Object = ApriDietroLicenza(If(frmNuova, New FRMVEBOLL), host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = "2026"
    frm.edSerieDoc.Text = "EV"
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Application.DoEvents()
    Digita(frm.edEt_conto, Cliente.ToString)
    Return frm
  End Function

  ''' <summary>
  ''' In FRMVEBOLL and FRMVEBOLL_F, for the customer with destinations 1 and 2: Destinazione 1 and Destin. diversa 2 2 are taken,
  ''' then 7 and 9, which the customer lacks, are refused with a message and the fields keep 1 and 2.
  ''' </summary>
  <Fact>
  Public Sub DestinazioniCheIlClienteNonHa_Rifiutate()
    For Each fNuova As Func(Of Form) In New Func(Of Form)() {Function() New FRMVEBOLL, Function() New FRMVEBOLL_F}
      Dim host As Form = Nothing
      Dim frm As Object = Nothing
      Using op As New OperatoreCheRisponde
        Try
          frm = NuovoDdt(host, fNuova())
          Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES (@p0, @p1, 1, 'Deposito 1'), (@p0, @p1, 2, 'Deposito 2')", Ditta, Cliente)
          For Each r As Object() In New Object()() {New Object() {frm.edEt_coddest, "et_coddest", "1", "7"}, New Object() {frm.edEt_coddest2, "et_coddest2", "2", "9"}}
            Dim ts As DevExpress.XtraTab.XtraTabControl = frm.tsBoll
            For i As Integer = 0 To ts.TabPages.Count - 1
              If ts.TabPages(i).Contains(r(0)) Then ts.SelectedTabPageIndex = i
            Next
            ' FRMVEBOLL_F shows the footer's transport panel by its button.
            If TypeOf frm Is FRMVEBOLL_F AndAlso r(1) = "et_coddest2" Then frm.cmdPiedeTrasporto.PerformClick()
            For Each strCod As String In New String() {r(2), r(3)}
              Digita(r(0), strCod)
              PremiTasto(r(0), Keys.Tab)
            Next
            Assert.True(NTSCInt(r(2)) = NTSCInt(frm.oCleBoll.dttET.Rows(0)(r(1))), String.Join(" | ", op.lstTesti))
            Assert.Equal(r(2), r(0).Text)
          Next
          Assert.Equal(2, op.lstTesti.Where(Function(t) t.Contains("Destinazione inesistente")).Count)
        Finally
          If frm IsNot Nothing Then ChiudiForm(frm, host)
          Pulisci()
        End Try
      End Using
    Next
  End Sub

  ''' <summary>The kind of DDT that takes the customer's warehouse, typed after the account: the head's warehouse is the customer's.</summary>
  <Fact>
  Public Sub TipoDocumentoDelCliente_MagazzinoDelClienteProposto()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host)
        Digita(frm.edEt_tipobf, "9749")
        frm.edEt_causale.Focus()
        Application.DoEvents()
        Assert.True(9749 = NTSCInt(frm.oCleBoll.dttET.Rows(0)!et_magaz), String.Join(" | ", op.lstTesti))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A row's code of the suppliers' catalogue, of two suppliers: the operator says to import it and chooses the second in
  ''' FRMMGCACL; the article is made of that supplier and is the row's.
  ''' </summary>
  <Fact>
  Public Sub CodiceDelCatalogo_FornitoreScelto_ArticoloCreato()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using cacl As New SuFinestra("FRMMGCACL", Sub(f)
                                                f.grvCacl.FocusedRowHandle = 1
                                                f.cmdConferma.PerformClick()
                                              End Sub)
      Try
        frm = NuovoDdt(host)
        Sql("INSERT INTO artest (codditt, ae_codartf, ae_forn, ae_codmarc, ae_descr, ae_unmis, ae_codiva) VALUES (@p0, 'F748X', @p1, 0, 'Vite A', 'PZ', 9748), (@p0, 'F748X', @p2, 0, 'Vite B', 'PZ', 9748)",
            Ditta, Cliente + 1, Cliente + 2)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
        dtr!ec_codart = "f748x"
        Assert.Equal(1, cacl.nVisto)
        Assert.True("F748X" = NTSCStr(dtr!ec_codart), String.Join(" | ", cacl.lstTesti))
        Assert.Equal(Cliente + 2, NTSCInt(oCld.OpenRecordsetPar("SELECT ar_forn FROM artico WHERE codditt = @p0 AND ar_codart = 'F748X'", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!ar_forn))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>A row's code that is no article nor in the catalogue: FRM__ARTI lists the articles it begins, the one chosen is the row's.</summary>
  <Fact>
  Public Sub CodiceNonArticolo_ArticoloScelto()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using arti As New SuFinestra("FRM__ARTI", Sub(f)
                                                f.grvArti.FocusedRowHandle = 1
                                                f.cmdConferma.PerformClick()
                                              End Sub)
      Try
        frm = NuovoDdt(host)
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'Z748A', 'Vite 748', 'PZ', 9748, 'N'), (@p0, 'Z748B', 'Bullone 748', 'PZ', 9748, 'N')", Ditta)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
        Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
        dtr!ec_codart = "Z748"
        Assert.Equal(1, arti.nVisto)
        Assert.Equal("Z748B", NTSCStr(dtr!ec_codart))
        Assert.Equal("Bullone 748", NTSCStr(dtr!ec_descr))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
