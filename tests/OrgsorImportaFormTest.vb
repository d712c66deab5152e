Imports Xunit

''' <summary>
''' 074/585: a new customer commitment on FRMORGSOR (behind the purchase check) takes rows of two other
''' orders of its customer (the rows the zoom of rows to take gives back) and the rows of an offer (the
''' offers the offers zoom gives back), then is saved: its rows are in movord.
''' </summary>
Public Class OrgsorImportaFormTest
  Private Const Serie As String = "I"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95740021
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM movoff WHERE codditt = @p0 AND mo_anno = @p1 AND mo_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testoff WHERE codditt = @p0 AND td_anno = @p1 AND td_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'R' AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('ORGIMPA', 'ORGIMPB')", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9743")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9743", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9743")
  End Sub

  Private Function Selezione(ByVal ParamArray cols() As String) As DataTable
    Dim dtt As New DataTable
    For Each c As String In cols
      dtt.Columns.Add(c, If(c.Contains("tipork") OrElse c.Contains("serie"), GetType(String), GetType(Decimal)))
    Next
    Return dtt
  End Function

  <Fact>
  Public Sub NuovoOrdine_ImportaDueOrdiniEUnOfferta()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9743, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente import 074')", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'ORGIMPA', 'Articolo A', 'PZ', 9743, 'N'), (@p0, 'ORGIMPB', 'Articolo B', 'PZ', 9743, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9743, 'Magazzino import')", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9743, 'Pagamento import')")
    ' Orders 11 and 12 of the customer; row 2 of order 12 is already fulfilled.
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_valuta, td_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 11, @p3, @p4, 0, 'C'), (@p0, 'R', @p1, @p2, 12, @p3, @p4, 0, 'C')", Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 2))
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_unmis, mo_magaz, mo_quant, mo_quaeva, mo_prezzo, mo_codiva, mo_flevas)" &
        " VALUES (@p0, 'R', @p1, @p2, 11, 1, 'ORGIMPA', 'Articolo A', 'PZ', 9743, 5, 2, 10, 9743, 'C'), (@p0, 'R', @p1, @p2, 12, 1, 'ORGIMPB', 'Articolo B', 'PZ', 9743, 4, 0, 6, 9743, 'C')," &
        " (@p0, 'R', @p1, @p2, 12, 2, 'ORGIMPA', 'Articolo A', 'PZ', 9743, 1, 1, 10, 9743, 'S')", Ditta, Anno, Serie)
    ' Offer 1 (confirmed) of one row, offer 2 not confirmed.
    Sql("INSERT INTO testoff (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers, td_datord, td_confermato)" &
        " VALUES (@p0, '!', @p1, @p2, 1, 1, @p3, 'S'), (@p0, '!', @p1, @p2, 2, 1, @p3, 'N')", Ditta, Anno, Serie, New Date(Anno, 3, 2))
    Sql("INSERT INTO movoff (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga, mo_codart, mo_descr, mo_unmis, mo_quant, mo_prezzo, mo_codiva)" &
        " VALUES (@p0, '!', @p1, @p2, 1, 1, 1, 'ORGIMPB', 'Articolo B da offerta', 'PZ', 7, 3, 9743), (@p0, '!', @p1, @p2, 2, 1, 1, 'ORGIMPA', 'Articolo A', 'PZ', 9, 1, 9743)", Ditta, Anno, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMORGSOR, host)
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9743
        oCle.dttET.Rows(0)!et_codpaga = 9743
        Dim lNum As Integer = CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_numdoc)

        ' The rows picked: what is left of order 11 row 1 (none given), 1 of order 12 row 1, and the fulfilled row 2.
        Dim dttOrd As DataTable = Selezione("mo_tipork", "mo_anno", "mo_serie", "mo_numord", "mo_riga", "xx_quadaeva")
        dttOrd.Rows.Add("R", Anno, Serie, 11, 1, 0)
        dttOrd.Rows.Add("R", Anno, Serie, 12, 1, 1)
        dttOrd.Rows.Add("R", Anno, Serie, 12, 2, 1)
        Assert.True(oCle.ImportaOrdini(dttOrd, ""))
        Assert.Contains(lstMsg, Function(m) m.Contains("già evase") AndAlso m.Contains("12 riga 2"))
        Assert.Equal(2, oCle.dttEC.Rows.Count)

        ' Offers: only confirmed ones are taken when the option asks.
        oCle.strSoloConfermate = "S"
        Dim dttOff As DataTable = Selezione("td_tipork", "td_anno", "td_serie", "td_numord", "td_vers")
        dttOff.Rows.Add("!", Anno, Serie, 2, 1)
        lstMsg.Clear()
        Assert.True(oCle.ImportaOfferte(dttOff))
        Assert.Contains(lstMsg, Function(m) m.Contains("non è confermata"))
        Assert.Equal(2, oCle.dttEC.Rows.Count)
        dttOff.Rows(0)!td_numord = 1
        Assert.True(oCle.ImportaOfferte(dttOff))
        Assert.Equal(3, oCle.dttEC.Rows.Count)

        ' Without an activation key the licence's expiry check refuses the new order; behind it (as
        ' CrgsofTest saves) the data class writes it as the entity handed it over.
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo FROM movord WHERE codditt = @p0 AND mo_tipork = 'R'" &
                                                     " AND mo_anno = @p1 AND mo_serie = @p2 AND mo_numord = @p3 ORDER BY mo_riga", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie, lNum)
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal("ORGIMPA", CLN__STD.NTSCStr(dtt.Rows(0)!mo_codart))
        Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(0)!mo_quant))
        Assert.Equal(10D, CLN__STD.NTSCDec(dtt.Rows(0)!mo_prezzo))
        Assert.Equal("ORGIMPB", CLN__STD.NTSCStr(dtt.Rows(1)!mo_codart))
        Assert.Equal(1D, CLN__STD.NTSCDec(dtt.Rows(1)!mo_quant))
        Assert.Equal("Articolo B da offerta", CLN__STD.NTSCStr(dtt.Rows(2)!mo_descr))
        Assert.Equal(7D, CLN__STD.NTSCDec(dtt.Rows(2)!mo_quant))
        Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(2)!mo_prezzo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
