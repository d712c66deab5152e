Imports Xunit

''' <summary>
''' 141/500: the head of a new DDT (CLEVEBOLL on CLEMGDOCU) as a user fills it: the expenses of a
''' foreign-currency document and their twins in the currency, the collection expenses and payment
''' discount a payment code brings, a new exchange rate taking the prices and expenses from their
''' currency amounts; each read back from the document's tables.
''' </summary>
Public Class VebollTestaTest
  Private Const Serie As String = "H"
  Private Const Anno As Integer = 2026
  Private Const Valuta As Integer = 9527
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private oApp As CLE__APP
  Private oComm As CLELBMENU

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM tabvalu WHERE tb_codvalu = @p0", Valuta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga IN (9528, 9529)")
  End Sub

  ''' <summary>A new DDT as the screen makes it (the entity as the program makes it, NuovoDocumento), its head's row.</summary>
  Private Function Nuovo() As DataRow
    oApp = NuovaApp()
    oComm = New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.TipoEvento & ":" & e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    Sql("INSERT INTO tabvalu (codditt, tb_codvalu, tb_desvalu, tb_moltdiv, tb_ndec) VALUES ('DEMO', @p0, 'Valuta testa', 'D', 2)", Valuta)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, oCle.LegNuma("B", Serie, Anno), ""), String.Join(" | ", lstMsg))
    Return oCle.dttET.Rows(0)
  End Function

  ''' <summary>
  ''' In a document in a foreign currency at rate 2, collection expenses typed in the company's currency get their twin in
  ''' the currency, into the totals; in an order, an expense typed in the currency its company's amount.
  ''' </summary>
  <Fact>
  Public Sub SpeseInValuta()
    Try
      Dim dtrT As DataRow = Nuovo()
      dtrT!et_valuta = Valuta
      dtrT!et_cambio = 2
      dtrT!et_flspinc = "S"
      dtrT!et_speinc = 10
      Assert.Equal(20D, CLN__STD.NTSCDec(dtrT!et_speincv))
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrT!et_totdoc))
      ' An order (CLEORGSOR, on the same base without hooks of its own): transport typed in the currency gives the
      ' company's amount, packing typed in the company's currency the currency one.
      Dim obj As Object = Nothing, strErr As String = ""
      Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEORGSOR", obj, strErr), strErr)
      Dim oGsor As CLEORGSOR = DirectCast(obj, CLEORGSOR)
      Assert.True(oGsor.Init(oApp, Nothing, oComm, "", False, "", ""))
      oGsor.strDittaCorrente = "DEMO"
      Assert.True(oGsor.InitExt())
      Assert.True(oGsor.NuovoOrdine("DEMO", "R", Anno, Serie, 9527))
      Dim dtrO As DataRow = oGsor.dttET.Rows(0)
      dtrO!et_valuta = Valuta
      dtrO!et_cambio = 2
      dtrO!et_speaccv = 20
      dtrO!et_speimb = 3
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrO!et_speacc))
      Assert.Equal(6D, CLN__STD.NTSCDec(dtrO!et_speimbv))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A payment code typed in the head brings its payment discount and, when the document charges them, its collection
  ''' expenses (tabpaga), into the totals; the due dates follow it again. Without the charge, none.
  ''' </summary>
  <Fact>
  Public Sub SpeseIncassoDalPagamento()
    Try
      Dim dtrT As DataRow = Nuovo()
      Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_speinca, tb_scopaga) VALUES (9528, 'Pagamento testa', 2, 2.5, 1.5), (9529, 'Pagamento testa 2', 2, 4, 0)")
      oCle.bModifCastScad = True
      dtrT!et_flspinc = "S"
      dtrT!et_codpaga = 9528
      Assert.Equal(2.5D, CLN__STD.NTSCDec(dtrT!et_speinc))
      Assert.Equal(1.5D, CLN__STD.NTSCDec(dtrT!et_scopag))
      Assert.Equal(2.5D, CLN__STD.NTSCDec(dtrT!et_totdoc))
      Assert.False(oCle.bModifCastScad)
      dtrT!et_flspinc = "N"
      dtrT!et_codpaga = 9529
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrT!et_speinc))
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrT!et_scopag))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A new exchange rate: the row's price comes again from its price in the currency and its value follows, the
  ''' collection expenses from their currency amount, the totals too; a rate taken away clears the currency expenses.
  ''' </summary>
  <Fact>
  Public Sub CambioRicalcolaPrezziESpese()
    Try
      Dim dtrT As DataRow = Nuovo()
      dtrT!et_valuta = Valuta
      dtrT!et_cambio = 2
      dtrT!et_flspinc = "S"
      Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      Dim dtrR As DataRow = oCle.dttEC.Rows(0)
      dtrR!ec_quant = 3
      dtrR!ec_prezvalc = 10
      dtrT!et_speincv = 8
      dtrT!et_cambio = 4
      Assert.Equal(2.5D, CLN__STD.NTSCDec(dtrR!ec_prezzo))
      Assert.Equal(7.5D, CLN__STD.NTSCDec(dtrR!ec_valore))
      Assert.Equal(2D, CLN__STD.NTSCDec(dtrT!et_speinc))
      Assert.Equal(7.5D, CLN__STD.NTSCDec(dtrT!et_totmerce))
      dtrT!et_cambio = 0
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrT!et_speincv))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
