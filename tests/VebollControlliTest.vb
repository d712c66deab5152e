Imports Xunit

''' <summary>
''' 141/500: the checks of a sales document (a DDT "B", CLEVEBOLL on CLEMGDOCU) on its rows and on its save, with the
''' document type's options (regprop) as a company sets them: the price against the cost, the final stock.
''' </summary>
Public Class VebollControlliTest
  Private Const Serie As String = "U"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000031
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private lstPulizia As New List(Of Action)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  ''' <summary>An option of the documents (regprop, the common row: its folder is not there), removed after the test.</summary>
  Private Sub Opzione(ByVal strNome As String, ByVal strValore As String)
    Dim strWhere As String = "rp_idaz = @p1 AND rp_liv1 = @p2 AND rp_liv2 = @p3 AND rp_liv3 = @p4 AND rp_nomprop = @p0"
    Sql("DELETE FROM regprop WHERE " & strWhere, strNome, " ", "BSVEBOLL", "OPZIONI", ".")
    Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", " ", "BSVEBOLL", "OPZIONI", ".", " ", strNome, strValore)
    lstPulizia.Add(Sub() Sql("DELETE FROM regprop WHERE " & strWhere, strNome, " ", "BSVEBOLL", "OPZIONI", "."))
  End Sub

  Private Sub Pulisci()
    For Each a As Action In lstPulizia
      a()
    Next
    lstPulizia.Clear()
    Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEU5A'")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEU5A'")
    Sql("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'VEU5A'")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9541")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9541")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum IN (9541, 9542)")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9541")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9541")
  End Sub

  ''' <summary>
  ''' The entity as the document screen makes it, a customer on price list 1, an article sold at 10 in list 1 and costing 8
  ''' in list 9, a warehouse, a causal that unloads to customers, a document type and a payment; the options given.
  ''' </summary>
  Private Sub Prepara(ByVal ParamArray aOpzioni() As String)
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    AddHandler oComm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add("ALERT:" & e.Message)
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") OrElse e.TipoEvento.StartsWith("MSG_NOYES") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Pulisci()
    If Leggi("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      lstPulizia.Add(Sub() Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'"))
    End If
    For i As Integer = 0 To aOpzioni.Length - 1 Step 2
      Opzione(aOpzioni(i), aOpzioni(i + 1))
    Next
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva) VALUES (9541, 'Ordinaria 22', 22, 1)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_listino) VALUES ('DEMO', @p0, 'C', 'Cliente controlli', 1)", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES ('DEMO', 'VEU5A', 'Articolo controlli', 'PZ', 9541, 'N', 95000002)")
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "('DEMO', 'VEU5A', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 10, 'N', 0, ' '), ('DEMO', 'VEU5A', 9, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 8, 'N', 0, ' ')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9541, 'Magazzino controlli')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9541, 'Vendita controlli', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9541, 'DDT controlli', 9541, 9541)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9541, 'Pagamento controlli')")
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>A new DDT with its head set as a user sets it.</summary>
  Private Function Nuovo() As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    With oCle.dttET.Rows(0)
      !et_conto = Cliente
      !et_magaz = 9541
      !et_causale = 9541
      !et_tipobf = 9541
      !et_codpaga = 9541
      !et_datdoc = New Date(Anno, 3, 10)
    End With
    Return lNum
  End Function

  ''' <summary>A row typed by article and quantity (and a discount), then saved as the grid saves it: whether it went in.</summary>
  Private Function Riga(ByVal dQuant As Decimal, Optional ByVal dSconto As Decimal = 0) As Boolean
    Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
    dtr!ec_codart = "VEU5A"
    dtr!ec_quant = dQuant
    If dSconto <> 0 Then dtr!ec_scont1 = dSconto
    Return oCle.RecordSalva(oCle.dttEC.Rows.Count - 1, False, Nothing)
  End Function

  ''' <summary>The saved document opened again as the screen opens it (no longer new).</summary>
  Private Sub Riapri(ByVal lNum As Integer)
    Dim ds As New DataSet
    Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
    Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
    oCle.bNew = False
  End Sub

  Private Function Movmag(ByVal strCol As String) As Decimal
    Return CLN__STD.NTSCDec(Leggi("SELECT " & strCol & " FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1 AND mm_riga = 1", Anno, Serie).Rows(0)(0))
  End Function

  ''' <summary>
  ''' Below cost (TestSottoCosto B, on the rows and on save, the cost of list 9): a row typed with a discount that takes its
  ''' price under the cost is refused with the code's message, one within it goes in; the DDT saved (behind the licence's
  ''' expiry check), opened again and its price lowered under the cost is refused on save and stays as it was. With the
  ''' check only warning (A) and the alerts on, the save goes through and tells of the row in an alert.
  ''' </summary>
  <Fact>
  Public Sub SottoCosto_RigaESalvataggioRifiutati()
    Prepara("TestSottoCosto", "B", "TestSottoCostoModifica", "B", "TestSottoCostoQuando", "C", "TestSottoCostoTipo", "9", "Abilita_Alert", "-1")
    Try
      Dim lNum As Integer = Nuovo()
      lstMsg.Clear()
      Assert.False(Riga(2, 30))
      Assert.Contains(lstMsg, Function(m) m.Contains("VEU5A") AndAlso m.Contains("è inferiore al listino costo") AndAlso m.Contains("Impossibile continuare"))
      oCle.dttEC.Rows(0)!ec_scont1 = 10
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Assert.Equal(9D, Movmag("mm_valore") / 2)
      Riapri(lNum)
      oCle.dttEC.Rows(0)!ec_prezzo = 8.5D
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("VEU5A") AndAlso m.Contains("è inferiore al listino costo") AndAlso m.Contains("Impossibile continuare"))
      Assert.Equal(10D, Movmag("mm_prezzo"))
      ' Only a warning: saved, and the alert names the row.
      oCle.strTestSottoCostoModifica = "A"
      lstMsg.Clear()
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Assert.Equal(8.5D, Movmag("mm_prezzo"))
      Assert.Contains(lstMsg, Function(m) m.StartsWith("ALERT:") AndAlso m.Contains("sotto costo") AndAlso m.Contains("VEU5A"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A saved DDT opened again and saved: with its summary boxes unlocked (et_flscdb S) the counter-accounts' amounts must
  ''' make the VAT boxes' taxable amount, else the save is refused with the code's message; a row taken from a document on
  ''' approval of another customer is refused too, one of this customer's goes.
  ''' </summary>
  <Fact>
  Public Sub Salvataggio_CastellettiEContoVisione()
    Prepara()
    Try
      Dim lNum As Integer = Nuovo()
      Assert.True(Riga(2), String.Join(" | ", lstMsg))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      ' A document on approval (B 901) of another customer.
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto) VALUES ('DEMO', 'B', @p0, @p1, 901, @p2, 95000032)", Anno, Serie, New Date(Anno, 1, 5))
      Riapri(lNum)
      oCle.dttET.Rows(0)!et_flscdb = "S"
      oCle.dttETC.Rows(0)!tm_ccontr_1 = 95000002
      oCle.dttETC.Rows(0)!tm_impcont_1 = 5
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("non coincide con il totale imponibile dei castelletti IVA"))
      oCle.dttETC.Rows(0)!tm_impcont_1 = 20
      With oCle.dttEC.Rows(0)
        !ec_cvtipo = "B"
        !ec_cvanno = Anno
        !ec_cvserie = Serie
        !ec_cvnum = 901
      End With
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("si riferisce al documento di conto visione") AndAlso m.Contains("non è intestato al conto"))
      Sql("UPDATE testmag SET tm_conto = @p0 WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_numdoc = 901 AND tm_serie = @p1", Cliente, Serie)
      lstMsg.Clear()
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The final stock (Test_esistenza B): a DDT of 3 out of a stock of 5 saved (behind the licence's expiry check) leaves 2;
  ''' opened again, its quantity raised to 8 would take the stock under zero and the save is refused with the code's
  ''' message; raised to 4 it is saved. With the check asking (S) and the user saying no, the save stops too.
  ''' </summary>
  <Fact>
  Public Sub EsistenzaFinale_NegativaRifiutata()
    Prepara("Test_esistenza", "B")
    Try
      ' A stock of 5 loaded by a received DDT (the progressives follow the movements).
      Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist) VALUES ('DEMO', 9542, 'Carico controlli', 1)")
      Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant) VALUES ('DEMO', 'M', @p0, @p1, 900, 1, 'VEU5A', 0, 9541, 9542, 5)", Anno, Serie)
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc) VALUES ('DEMO', 'M', @p0, @p1, 900, @p2)", Anno, Serie, New Date(Anno, 1, 5))
      Sql("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, ap_esist, ap_impeg, ap_ordin, ap_prenot) VALUES ('DEMO', 'VEU5A', 9541, 0, 5, 0, 0, 0)")
      Dim lNum As Integer = Nuovo()
      Assert.True(Riga(3), String.Join(" | ", lstMsg))
      Assert.True(oCle.TestPreSalvaTestmag_CheckEsistFinale(), String.Join(" | ", lstMsg))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Dim strArtpro As String = "SELECT ap_esist FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEU5A' AND ap_magaz = 9541"
      Assert.Equal(2D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_esist))
      Riapri(lNum)
      oCle.dttEC.Rows(0)!ec_quant = 8
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("L'esistenza finale dell'articolo") AndAlso m.Contains("VEU5A") AndAlso m.Contains("sarebbe negativa"))
      Assert.Equal(3D, Movmag("mm_quant"))
      oCle.strTestEsist = "S"
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.StartsWith("MSG_NOYES") AndAlso m.Contains("sarebbe negativa") AndAlso m.Contains("Proseguire ugualmente?"))
      oCle.dttEC.Rows(0)!ec_quant = 4
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Assert.Equal(4D, Movmag("mm_quant"))
      Assert.Equal(1D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_esist))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' An order without VAT-inclusive prices taken up by a DDT with them (VariazioneScorporoInEvasione -1): the order is
  ''' turned to VAT-inclusive prices, its rows keeping the net price and getting the price with VAT, and the import goes on;
  ''' an order already taken up in part by other documents can't be turned and its row is left out, as the code says.
  ''' </summary>
  <Fact>
  Public Sub EvasioneOrdine_VariazioneScorporo()
    Prepara("VariazioneScorporoInEvasione", "-1")
    Try
      Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_scorpo) VALUES " &
          "('DEMO', 'R', @p0, @p1, 95401, @p2, @p3, 'N'), ('DEMO', 'R', @p0, @p1, 95402, @p2, @p3, 'N')", Anno, Serie, Cliente, New Date(Anno, 3, 1))
      Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant, mo_quaeva, mo_prezzo, mo_codiva) VALUES " &
          "('DEMO', 'R', @p0, @p1, 95401, 1, 'VEU5A', 4, 0, 10, 9541), ('DEMO', 'R', @p0, @p1, 95402, 1, 'VEU5A', 4, 1, 10, 9541)", Anno, Serie)
      Nuovo()
      oCle.dttET.Rows(0)!et_scorpo = "S"
      Dim dttOrd As New DataTable
      For Each strCol As String In New String() {"tt_tipork", "tt_anno", "tt_serie", "tt_numero"}
        dttOrd.Columns.Add(strCol)
      Next
      For Each lNumord As Integer In New Integer() {95401, 95402}
        dttOrd.Rows.Add("R", Anno, Serie, lNumord)
      Next
      Dim strKey As String = " WHERE codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = @p0 AND td_serie = @p1 AND td_numord = "
      lstMsg.Clear()
      Assert.Equal("T", oCle.ImportaOrdini_VariazioneIndicazioneScorporo(Leggi("SELECT * FROM testord" & strKey & "95401", Anno, Serie), dttOrd.Rows(0)))
      Assert.Contains(lstMsg, Function(m) m.Contains("reso correttamente con scorporo"))
      Assert.Equal("S", CLN__STD.NTSCStr(Leggi("SELECT td_scorpo FROM testord" & strKey & "95401", Anno, Serie).Rows(0)(0)))
      Dim dtrRiga As DataRow = Leggi("SELECT mo_prezzo, mo_preziva FROM movord WHERE codditt = 'DEMO' AND mo_serie = @p0 AND mo_numord = 95401", Serie).Rows(0)
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrRiga!mo_prezzo))
      Assert.Equal(12.2D, CLN__STD.NTSCDec(dtrRiga!mo_preziva))
      lstMsg.Clear()
      Assert.Equal("S", oCle.ImportaOrdini_VariazioneIndicazioneScorporo(Leggi("SELECT * FROM testord" & strKey & "95402", Anno, Serie), dttOrd.Rows(1)))
      Assert.Contains(lstMsg, Function(m) m.Contains("già stato evaso in parte") AndAlso m.Contains("La riga sarà scartata"))
      Assert.Equal("N", CLN__STD.NTSCStr(Leggi("SELECT td_scorpo FROM testord" & strKey & "95402", Anno, Serie).Rows(0)(0)))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The statistical value of the rows: a percentage typed on a row raises its value by it (20 at 10% is 22); on save, with
  ''' the option to spread the accessory expenses on it (Rip_spesa_acc S), the head's 5 are shared by the rows' values
  ''' (20 and 30: 2 and 3) and saved.
  ''' </summary>
  <Fact>
  Public Sub ValoreStatistico_PercentualeESpeseAccessorie()
    Prepara()
    Try
      Dim lNum As Integer = Nuovo()
      Assert.True(Riga(2), String.Join(" | ", lstMsg))
      oCle.dttEC.Rows(0)!ec_percvst = 10
      Assert.Equal(22D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_valstat))
      Assert.True(Riga(3), String.Join(" | ", lstMsg))
      oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False)
      Riapri(lNum)
      oCle.strRipartiSpeaccSuValstat = "S"
      oCle.dttET.Rows(0)!et_speacc = 5
      oCle.nPeveIvaInc = 9541
      lstMsg.Clear()
      Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Leggi("SELECT mm_valstat FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1 ORDER BY mm_riga", Anno, Serie)
      Assert.Equal(24D, CLN__STD.NTSCDec(dtt.Rows(0)!mm_valstat))
      Assert.Equal(33D, CLN__STD.NTSCDec(dtt.Rows(1)!mm_valstat))
    Finally
      Pulisci()
    End Try
  End Sub
  ''' <summary>
  ''' Stock kept by plant: a DDT on a warehouse of plant 2 made by an operator of plant 1 is refused leaving the head, with the
  ''' code's message; by an operator of plant 2 it goes on.
  ''' </summary>
  <Fact>
  Public Sub Stabilimento_MagazzinoDiAltroStabilimentoRifiutato()
    Prepara()
    Try
      Nuovo()
      oCle.GetTabmagaRow(9541)!tb_codstab = 2
      oCle.dtoGestStab.bGestStab = True
      oCle.dtoGestStab.nCodStab = 1
      lstMsg.Clear()
      Assert.False(oCle.OkTestata())
      Assert.Contains(lstMsg, Function(m) m.Contains("Impossibile emettere documento su magazzino 9541") AndAlso m.Contains("stabilimento 2"))
      oCle.dtoGestStab.nCodStab = 2
      lstMsg.Clear()
      Assert.True(oCle.OkTestata(), String.Join(" | ", lstMsg))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
