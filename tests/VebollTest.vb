Imports Xunit

''' <summary>
''' 141/500: a sales document (a delivery note, DDT "B") made through CLEVEBOLL on CLEMGDOCU as
''' the program makes it: Init with the common entity, a new document, two rows saved one by one,
''' the document saved; its number, totals and rows read back from testmag/movmag, then reopened
''' and deleted. Then the checks of a save (a row without article, a document without account).
''' </summary>
Public Class VebollTest
  Private Const Serie As String = "V"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000001
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private lstPulizia As New List(Of String)

  ''' <summary>Inserts a settings row only where none stands, and removes it after the test.</summary>
  Private Sub SeManca(ByVal strTab As String, ByVal strWhere As String, ByVal strInsert As String)
    If Leggi("SELECT * FROM " & strTab & " WHERE " & strWhere).Rows.Count = 0 Then
      Sql(strInsert)
      lstPulizia.Add("DELETE FROM " & strTab & " WHERE " & strWhere)
    End If
  End Sub

  Private Sub Pulisci()
    For Each strSQL As String In lstPulizia
      Sql(strSQL)
    Next
    lstPulizia.Clear()
    Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEB500A', 'VEB500B', 'VEB500K')")
    Sql("DELETE FROM artkit WHERE codditt = 'DEMO' AND ak_codart = 'VEB500K'")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEB500A', 'VEB500B')")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9522")
    Sql("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart IN ('VEB500A', 'VEB500B')")
    Sql("DELETE FROM sconti WHERE codditt = 'DEMO' AND so_codart IN ('VEB500A', 'VEB500B')")
  End Sub

  Private Sub Prepara()
    oCle = Entita()
    Pulisci()
    Anagrafiche()
  End Sub

  ''' <summary>The documents entity as the program makes it: Init with the common entity, InitExt.</summary>
  Private Function Entita() As CLEVEBOLL
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    Dim oCle As CLEVEBOLL = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Return oCle
  End Function

  Private Sub Anagrafiche()
    SeManca("anaditac", "codditt = 'DEMO'", "INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9522, 22)")
    ' A customer with payment terms 9501, price list 1 and a head discount; two articles with their VAT and sales counter-account,
    ' priced in list 1, the second with a discount for the customer.
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_listino, an_scont1) VALUES ('DEMO', @p0, 'C', 'Cliente documenti', 9501, 1, 3)", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES ('DEMO', 'VEB500A', 'Articolo A', 'PZ', 9522, 'N', 95000002)")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES ('DEMO', 'VEB500B', 'Articolo B', 'PZ', 9522, 'N', 95000002)")
    Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas) VALUES " &
        "('DEMO', 'VEB500A', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 10.5, 'N', 0, ' '), ('DEMO', 'VEB500B', 1, 0, 0, 0, 0, 0, 0, ' ', 0, 0, 4, 'N', 0, ' ')")
    Sql("INSERT INTO sconti (codditt, so_codart, so_clscar, so_conto, so_clscan, so_coddest, so_codtpro, so_fase, so_unmis, so_daquant, so_aquant, so_scont1, so_scont2, so_scont3, so_scont4, so_scont5, so_scont6) VALUES " &
        "('DEMO', 'VEB500B', 0, @p0, 0, 0, 0, 0, ' ', 0, 0, 50, 0, 0, 0, 0, 0)", Cliente)
  End Sub

  ''' <summary>A row as the grid gives it: the article code typed in a new row, then the quantity; saved.</summary>
  Private Sub Riga(ByVal strCodart As String, ByVal dQuant As Decimal)
    Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    Dim n As Integer = oCle.dttEC.Rows.Count - 1
    oCle.dttEC.Rows(n)!ec_codart = strCodart
    oCle.dttEC.Rows(n)!ec_quant = dQuant
    Assert.True(oCle.RecordSalva(n, False, Nothing), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>A new DDT as the screen makes it (NuovoDocumento), with the head values a user sets.</summary>
  Private Function Nuovo() As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    oCle.dttET.Rows(0)!et_conto = Cliente
    Return lNum
  End Function

  ''' <summary>
  ''' A new DDT of two rows: the number from the numerator, the customer's payment terms, price list and
  ''' discount taken into the head, the rows typed by article code only and saved one by one (CLEVEBOLL's
  ''' row hooks over CLEMGDOCU's) taking description, price, VAT, counter-account and discount from the
  ''' tables, the totals by VAT code in the head net of the head's and the payment's discounts; saved, its
  ''' number, totals, due dates and rows read back from testmag/movmag, opened again, then deleted.
  ''' </summary>
  <Fact>
  Public Sub DdtDiDueRighe()
    Prepara()
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9501, 'Magazzino documenti')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9501, 'Vendita documenti', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9501, 'DDT documenti', 9501, 9501)")
    ' Two instalments at 30 and 60 days, a payment discount of 2%.
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend, tb_scopaga) " &
        "VALUES (9501, 'Pagamento documenti', 2, 1, 2, 30, 0, 30, 0, 0, 0, '0', 'N', 'N', ' ', 2)")
    Try
      Dim lNum As Integer = Nuovo()
      Assert.Equal(1, lNum)
      oCle.dttET.Rows(0)!et_magaz = 9501
      oCle.dttET.Rows(0)!et_causale = 9501
      oCle.dttET.Rows(0)!et_tipobf = 9501
      oCle.dttET.Rows(0)!et_datdoc = New Date(Anno, 3, 10)
      Assert.Equal(9501, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codpaga))
      Assert.Equal(1, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_listino))
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_scont1))
      Assert.Equal(2D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_scopag))
      Riga("VEB500A", 2)
      Riga("VEB500B", 3)
      Dim dtrB As DataRow = oCle.dttEC.Rows(1)
      Assert.Equal(2, CLN__STD.NTSCInt(dtrB!ec_riga))
      Assert.Equal("Articolo B", CLN__STD.NTSCStr(dtrB!ec_descr))
      Assert.Equal("PZ", CLN__STD.NTSCStr(dtrB!ec_unmis))
      Assert.Equal(4D, CLN__STD.NTSCDec(dtrB!ec_prezzo))
      Assert.Equal(50D, CLN__STD.NTSCDec(dtrB!ec_scont1))
      Assert.Equal(9522, CLN__STD.NTSCInt(dtrB!ec_codiva))
      Assert.Equal(95000002, CLN__STD.NTSCInt(dtrB!ec_controp))
      Assert.Equal(10.5D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_prezzo))
      Assert.Equal(0D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_scont1))
      ' The totals by VAT code net of the head's discount (3%) and the payment's (2%): 27 x 0.97 x 0.98.
      Assert.Equal(9522, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codiva_1))
      Assert.Equal(25.67D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_imponib_1))
      Assert.Equal(5.65D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_imposta_1))
      ' A row deleted and added again: the totals follow.
      Assert.True(oCle.RecordSalva(1, True, Nothing), String.Join(" | ", lstMsg))
      Assert.Equal(24.35D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totdoc))
      Riga("VEB500B", 3)
      Dim strChiave As String = " WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1"
      ' Without an activation key the entity's save of a new document is refused by the licence's
      ' expiry check (TestPreSalvaSTD, CheckExpireDate); nothing is written.
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("N"))
      Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testmag" & strChiave, Anno, Serie).Rows.Count)
      ' Behind that check (as CrgsofTest saves): the instalments computed by the entity as its save
      ' does after the check (CLEVEBOLL.SalvaDocumento), then the data class writes the document as
      ' the entity handed it over; opened again, it is saved and deleted by the entity.
      Assert.True(oCle.CalcolaScadenzeStandard(False), String.Join(" | ", lstMsg))
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Leggi("SELECT tm_numdoc, tm_totmerce, tm_totdoc, tm_datsca_1, tm_impsca_1, tm_datsca_2, tm_impsca_2, tm_tippaga_2 FROM testmag" & strChiave, Anno, Serie)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(lNum, CLN__STD.NTSCInt(dtt.Rows(0)!tm_numdoc))
      Assert.Equal(25.67D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_totmerce))
      Assert.Equal(31.32D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_totdoc))
      ' The due dates of the payment terms are computed on saving and kept.
      Assert.Equal(New Date(Anno, 4, 10), CLN__STD.NTSCDate(dtt.Rows(0)!tm_datsca_1))
      Assert.Equal(15.66D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_impsca_1))
      Assert.Equal(New Date(Anno, 5, 10), CLN__STD.NTSCDate(dtt.Rows(0)!tm_datsca_2))
      Assert.Equal(15.66D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_impsca_2))
      Assert.Equal(2, CLN__STD.NTSCInt(dtt.Rows(0)!tm_tippaga_2))
      Assert.Equal(21D, CLN__STD.NTSCDec(Leggi("SELECT mm_valore FROM movmag" & strChiave.Replace("tm_", "mm_") & " AND mm_codart = 'VEB500A'", Anno, Serie).Rows(0)!mm_valore))
      Assert.Equal(2, oCle.LegNuma("B", Serie, Anno))
      ' The stock of the article in the warehouse follows the sale (its causal unloads to a customer).
      Dim strArtpro As String = "SELECT ap_esist, ap_scacli FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEB500A' AND ap_magaz = 9501"
      Assert.Equal(-2D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_esist))
      Assert.Equal(2D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_scacli))
      ' Opened again as the screen does, then deleted.
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal(Cliente, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_conto))
      ' Neither posted to accounts nor its commissions extracted (what the screen warns of on opening).
      Assert.Equal("N", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!et_flcont))
      Assert.Equal("N", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!et_flprov))
      Assert.True(oCle.SalvaDocumento("D"), String.Join(" | ", lstMsg))
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testmag" & strChiave, Anno, Serie).Rows.Count)
      Assert.Equal(0, Leggi("SELECT mm_riga FROM movmag" & strChiave.Replace("tm_", "mm_"), Anno, Serie).Rows.Count)
      Assert.Equal(0D, CLN__STD.NTSCDec(Leggi(strArtpro).Rows(0)!ap_esist))
    Finally
      Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9501")
      Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9501")
      Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9501")
      Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9501")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' An operator lock (accconf, with the company's locks on): the operator may not insert documents
  ''' of a document type (B/F); the save says so before anything is written.
  ''' </summary>
  <Fact>
  Public Sub SalvaRifiutatoDalBloccoOperatore()
    Prepara()
    Sql("INSERT INTO accconf (codditt, ac_opnome, ac_tipo, ac_riga, ac_operaz, ac_serie, ac_tipobf, ac_codmaga, ac_caumag, ac_caucon) VALUES ('DEMO', @p0, 'B', 9501, 'INS', ' ', 9501, 0, 0, 0)", oCle.oApp.User.Nome)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9501, 'DDT documenti', 9501, 9501)")
    Try
      oCle.oApp.oGvar.bGestAccconf = True
      Nuovo()
      oCle.dttET.Rows(0)!et_tipobf = 9501
      Riga("VEB500A", 1)
      lstMsg.Clear()
      Assert.False(oCle.TestPreSalvaSTD())
      Assert.Contains(lstMsg, Function(m) m.Contains("Utente non abilitato ad inserire documenti con tipo B/F '9501'"))
    Finally
      oCle.oApp.oGvar.bGestAccconf = False
      Sql("DELETE FROM accconf WHERE codditt = 'DEMO' AND ac_riga = 9501")
      Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9501")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A value typed in the head's extension (TESTAC) stays as the column hooks of the first commit take
  ''' it: a known loyalty card (tm_codtes, its description beside it); an unknown card is refused and
  ''' the column keeps its card.
  ''' </summary>
  <Fact>
  Public Sub TestataEstesaTessera()
    Prepara()
    Sql("INSERT INTO refites (codditt, ret_codtes, ret_destes) VALUES ('DEMO', 9501, 'Tessera documenti')")
    Try
      Nuovo()
      Dim dtrC As DataRow = oCle.dttETC.Rows(0)
      dtrC!tm_codtes = 9501
      Assert.Equal(9501, CLN__STD.NTSCInt(dtrC!tm_codtes))
      If dtrC.Table.Columns.Contains("xx_codtes") Then Assert.Equal("Tessera documenti", CLN__STD.NTSCStr(dtrC!xx_codtes))
      lstMsg.Clear()
      dtrC!tm_codtes = 9599
      Assert.Contains(lstMsg, Function(m) m.Contains("Codice tessera 9599 inesistente"))
      Assert.Equal(9501, CLN__STD.NTSCInt(dtrC!tm_codtes))
    Finally
      Sql("DELETE FROM refites WHERE codditt = 'DEMO' AND ret_codtes = 9501")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A DDT over the customer's credit limit (an_fido): saved behind the licence's expiry check, opened
  ''' again and saved by the entity with the document type's credit check on (Contr_fido_insol_doc "S",
  ''' Bl_cliente_sup_fido set), the save is refused with the code's message and the document stays
  ''' as it was.
  ''' </summary>
  <Fact>
  Public Sub SalvaOltreFidoRifiutato()
    Prepara()
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9501, 'Magazzino documenti')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9501, 'Vendita documenti', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9501, 'DDT documenti', 9501, 9501)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9501, 'Pagamento documenti')")
    Sql("UPDATE anagra SET an_fido = 10 WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Try
      Dim lNum As Integer = Nuovo()
      oCle.dttET.Rows(0)!et_magaz = 9501
      oCle.dttET.Rows(0)!et_causale = 9501
      oCle.dttET.Rows(0)!et_tipobf = 9501
      oCle.dttET.Rows(0)!et_codpaga = 9501
      Riga("VEB500A", 2)
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      ' An opened document is no longer new (the screen says so to its entity, FRMVEBOLL.45).
      oCle.bNew = False
      oCle.strContrFidoInsolinInsDoc = "S"
      oCle.strBloccaSforamFido = "F"
      oCle.dttEC.Rows(0)!ec_quant = 3
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("superiore al fido"))
      Assert.Contains(lstMsg, Function(m) m.Contains("A causa dello sforamento FIDO non è possibile salvare il documento."))
      Assert.Equal(2D, CLN__STD.NTSCDec(Leggi("SELECT mm_quant FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie).Rows(0)!mm_quant))
    Finally
      Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9501")
      Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9501")
      Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9501")
      Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9501")
      Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEB500A', 'VEB500B')")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A DDT open in one screen (the company's check of documents in use, ControllaConcorrenzaOggetti 1):
  ''' opened in a second one it says who holds it and can't be saved there; once the first gives
  ''' it back (DocumentLockRemove) no lock stays in doclock.
  ''' </summary>
  <Fact>
  Public Sub DocumentoApertoDaAltri_NonSalvabile()
    Prepara()
    Dim oPrimo As CLEVEBOLL = oCle
    Try
      Dim lNum As Integer = Nuovo()
      Riga("VEB500A", 1)
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      oPrimo.nControllaConcorrenzaOggetti = 1
      Dim ds As New DataSet
      Assert.True(oPrimo.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.Equal(1, Leggi("SELECT dl_opnome FROM doclock WHERE codditt = 'DEMO' AND dl_tipork = 'B' AND dl_anno = @p0 AND dl_serie = @p1 AND dl_numdoc = @p2", Anno, Serie, lNum).Rows.Count)
      ' The same document opened by a second screen.
      Dim oSecondo As CLEVEBOLL = Entita()
      oSecondo.nControllaConcorrenzaOggetti = 1
      lstMsg.Clear()
      Dim ds2 As New DataSet
      Assert.True(oSecondo.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds2), String.Join(" | ", lstMsg))
      Assert.Contains(lstMsg, Function(m) m.Contains("Il documento è già aperto dall'operatore") AndAlso m.Contains("Non sarà possibile salvare il documento in apertura"))
      oSecondo.bNew = False
      lstMsg.Clear()
      Assert.False(oSecondo.SalvaDocumento("U"))
      Assert.Contains(lstMsg, Function(m) m.Contains("un altro operatore lo aveva già"))
      Assert.True(oPrimo.DocumentLockRemove())
      Assert.Equal(0, Leggi("SELECT dl_opnome FROM doclock WHERE codditt = 'DEMO' AND dl_numdoc = @p0 AND dl_serie = @p1", lNum, Serie).Rows.Count)
    Finally
      Sql("DELETE FROM doclock WHERE codditt = 'DEMO' AND dl_tipork = 'B' AND dl_serie = @p0", Serie)
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The job typed in a row (CLEVEBOLL's hook over CLEMGDOCU's): one not in commess is refused with the code's message and
  ''' the row keeps its job; an existing one is taken.
  ''' </summary>
  <Fact>
  Public Sub CommessaDellaRiga()
    Prepara()
    Sql("INSERT INTO commess (codditt, co_comme, co_descr1) VALUES ('DEMO', 95001, 'Commessa documenti')")
    Try
      Nuovo()
      Riga("VEB500A", 1)
      lstMsg.Clear()
      oCle.dttEC.Rows(0)!ec_commeca = 95002
      Assert.Equal(0, CLN__STD.NTSCInt(oCle.dttEC.Rows(0)!ec_commeca))
      Assert.Contains(lstMsg, Function(m) m.Contains("Codice commessa 95002 non corretto"))
      oCle.dttEC.Rows(0)!ec_commeca = 95001
      Assert.Equal(95001, CLN__STD.NTSCInt(oCle.dttEC.Rows(0)!ec_commeca))
    Finally
      Sql("DELETE FROM commess WHERE codditt = 'DEMO' AND co_comme = 95001")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A saved DDT of two rows whose first row's goods a later document took (mm_inarquaeva, as that document's save writes),
  ''' opened again: deleting that row is refused with the code's message and the row stays; the other row is deleted.
  ''' </summary>
  <Fact>
  Public Sub RigaEvasaNonCancellabile()
    Prepara()
    Try
      Dim lNum As Integer = Nuovo()
      Riga("VEB500A", 2)
      Riga("VEB500B", 3)
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Sql("UPDATE movmag SET mm_inarquaeva = 2 WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1 AND mm_riga = 1", Anno, Serie)
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      oCle.bNew = False
      lstMsg.Clear()
      Assert.False(oCle.RecordSalva(0, True, Nothing))
      Assert.Contains(lstMsg, Function(m) m.Contains("Impossibile eliminare la riga 1: è già stata evasa"))
      Assert.Equal(DataRowState.Unchanged, oCle.dttEC.Rows(0).RowState)
      Assert.True(oCle.RecordSalva(1, True, Nothing), String.Join(" | ", lstMsg))
      Assert.Equal(DataRowState.Deleted, oCle.dttEC.Rows(1).RowState)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A kit article (VEB500K, assembled: 2 of VEB500A and 1 of VEB500B each) typed in a row of 3: the row saved gets its
  ''' components as rows of their own, linked to it, their quantity per kit times 3, priced from the list as typed rows.
  ''' </summary>
  <Fact>
  Public Sub KitConIComponenti()
    Prepara()
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_tipokit) VALUES ('DEMO', 'VEB500K', 'Kit', 'PZ', 9522, 'N', 'A')")
    Sql("INSERT INTO artkit (codditt, ak_codart, ak_riga, ak_codfigli, ak_quant, ak_ump, ak_unmis) VALUES ('DEMO', 'VEB500K', 1, 'VEB500A', 2, 'PZ', 'PZ'), ('DEMO', 'VEB500K', 2, 'VEB500B', 1, 'PZ', 'PZ')")
    Try
      Nuovo()
      Riga("VEB500K", 3)
      Assert.Equal(3, oCle.dttEC.Rows.Count)
      Dim dtrA As DataRow = oCle.dttEC.Rows(1)
      Assert.Equal("VEB500A", CLN__STD.NTSCStr(dtrA!ec_codart))
      Assert.Equal("B", CLN__STD.NTSCStr(dtrA!ec_flkit))
      Assert.Equal(1, CLN__STD.NTSCInt(dtrA!ec_ktriga))
      Assert.Equal(6D, CLN__STD.NTSCDec(dtrA!ec_quant))
      Assert.Equal(10.5D, CLN__STD.NTSCDec(dtrA!ec_prezzo))
      Assert.Equal(3D, CLN__STD.NTSCDec(oCle.dttEC.Rows(2)!ec_quant))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A row without article is not saved: the entity says so and the totals stay.</summary>
  <Fact>
  Public Sub RigaSenzaArticolo()
    Prepara()
    Try
      Nuovo()
      Riga("VEB500A", 1)
      Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
      oCle.dttEC.Rows(1)!ec_quant = 1
      oCle.dttEC.Rows(1)!ec_prezzo = 100
      lstMsg.Clear()
      Assert.False(oCle.RecordSalva(1, False, Nothing))
      Assert.Contains(lstMsg, Function(m) m.Contains("indicare il codice articolo"))
      ' The first row's 10.50 less the customer's head discount of 3%.
      Assert.Equal(10.19D, CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_totmerce))
    Finally
      Pulisci()
    End Try
  End Sub
  ''' <summary>A document saved without warehouse, kind of note and causal: the save refuses it and says what to set.</summary>
  <Fact>
  Public Sub SalvaSenzaDatiObbligatori()
    Prepara()
    Try
      Nuovo()
      Riga("VEB500A", 1)
      lstMsg.Clear()
      Assert.False(oCle.SalvaDocumento("N"))
      Assert.Contains(lstMsg, Function(m) m.Contains("Impostare prima il conto cliente/fornitore"))
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>An account that is no customer/supplier of the company is refused on the head: a message, the account stays.</summary>
  <Fact>
  Public Sub ContoInesistente()
    Prepara()
    Try
      Nuovo()
      lstMsg.Clear()
      oCle.dttET.Rows(0)!et_conto = Cliente + 998
      Assert.Contains(lstMsg, Function(m) m.Contains("inesistente"))
      Assert.Equal(Cliente, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_conto))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The rows of an article's bill of materials added to a new DDT as the screen's "from bill"
  ''' dialog does (CaricaCorpoDaDB): one saved row per component, quantity times the one asked.
  ''' </summary>
  <Fact>
  Public Sub RigheDaDistintaBase()
    Prepara()
    Sql("INSERT INTO movdis (codditt, md_coddb, md_riga, md_codfigli, md_quant) VALUES ('DEMO', 'VEB500P', 1, 'VEB500A', 2), ('DEMO', 'VEB500P', 2, 'VEB500B', 0.5)")
    Try
      Nuovo()
      Assert.True(oCle.CaricaCorpoDaDB("VEB500P", 0, "PZ", 4D, Date.Today.ToShortDateString, ""), String.Join(" | ", lstMsg))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
      Assert.Equal("VEB500A", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_codart))
      Assert.Equal(8D, CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_quant))
      Assert.Equal("VEB500B", CLN__STD.NTSCStr(oCle.dttEC.Rows(1)!ec_codart))
      Assert.Equal(2D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_quant))
      ' An article with no bill adds nothing and says so.
      lstMsg.Clear()
      Assert.False(oCle.CaricaCorpoDaDB("VEB500A", 0, "PZ", 1D, Date.Today.ToShortDateString, ""))
      Assert.Contains(lstMsg, Function(m) m.Contains("non ha componenti"))
      Assert.Equal(2, oCle.dttEC.Rows.Count)
    Finally
      Sql("DELETE FROM movdis WHERE codditt = 'DEMO' AND md_coddb = 'VEB500P'")
      Pulisci()
    End Try
  End Sub

  ''' <summary>The availability of an article for a job: its job's stock, ordered and committed, shown as a message.</summary>
  <Fact>
  Public Sub DisponibilitaPerCommessa()
    Prepara()
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist) VALUES ('DEMO', 9502, 'Carico commessa', 1)")
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_causale, mm_quant, mm_commeca) VALUES ('DEMO', 'B', @p0, @p1, 900, 1, 'VEB500A', 0, 9502, 9502, 10, 95001)", Anno, Serie)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_magaz, mo_quant, mo_quaeva, mo_flevas, mo_commeca) VALUES " &
        "('DEMO', 'R', @p0, 'V', 95001, 1, 'VEB500A', 0, 9502, 4, 1, 'C', 95001), ('DEMO', 'O', @p0, 'V', 95001, 1, 'VEB500A', 0, 9502, 6, 0, 'C', 95001)", Anno)
    Try
      lstMsg.Clear()
      Assert.True(oCle.GetDisponibilitaCommessa("VEB500A", 0, 9502, 95001), String.Join(" | ", lstMsg))
      Dim strMsg As String = String.Join(" | ", lstMsg)
      Assert.Contains("Esistenza: 10", strMsg)
      Assert.Contains("Ordinato: 6", strMsg)
      Assert.Contains("Impegnato: 3", strMsg)
      Assert.Contains("Disponibilità: 13", strMsg)
    Finally
      Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = 'V' AND mo_numord = 95001", Anno)
      Sql("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum = 9502")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A pick list (movlist) taken into a new DDT (ImportaDaLista, the screen's "from list" with the list chosen), the rows
  ''' there deleted first: its lines become rows in their order, filled as typed articles, with their quantities; a line of
  ''' an article that doesn't exist adds none.
  ''' </summary>
  <Fact>
  Public Sub RigheDaLista()
    Prepara()
    Sql("INSERT INTO movlist (codditt, ml_numlist, ml_riga, ml_codart, ml_quant) VALUES ('DEMO', 95001, 1, 'VEB500B', 3), ('DEMO', 95001, 2, 'VEB500Z', 1), ('DEMO', 95001, 3, 'VEB500A', 2)")
    Try
      Nuovo()
      Riga("VEB500A", 7)
      Assert.True(oCle.ImportaDaLista(95001, True, False), String.Join(" | ", lstMsg))
      Dim aRighe() As DataRow = oCle.dttEC.Select("", "ec_riga")
      Assert.Equal(2, aRighe.Length)
      Assert.Equal("VEB500B", CLN__STD.NTSCStr(aRighe(0)!ec_codart))
      Assert.Equal(3D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
      Assert.Equal(4D, CLN__STD.NTSCDec(aRighe(0)!ec_prezzo))
      Assert.Equal("VEB500A", CLN__STD.NTSCStr(aRighe(1)!ec_codart))
      Assert.Equal("Articolo A", CLN__STD.NTSCStr(aRighe(1)!ec_descr))
      Assert.Equal(21D, CLN__STD.NTSCDec(aRighe(1)!ec_valore))
    Finally
      Sql("DELETE FROM movlist WHERE codditt = 'DEMO' AND ml_numlist = 95001")
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The availability box with the option DispImpegnNoICA takes the open customer commitments (GetImpIca: movord rows of
  ''' type V, their quantity less the fulfilled, closed rows not counted) off the committed; the reload of the business
  ''' registry (LeggiRegistro) reads the company's options again.
  ''' </summary>
  <Fact>
  Public Sub ImpegniClienteApertiERegistro()
    Prepara()
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant, mo_quaeva, mo_flevas) VALUES " &
        "('DEMO', 'V', @p0, 'V', 95002, 1, 'VEB500A', 4, 1, 'C'), ('DEMO', 'V', @p0, 'V', 95002, 2, 'VEB500A', 9, 0, 'S'), ('DEMO', 'R', @p0, 'V', 95002, 1, 'VEB500A', 5, 0, 'C')", Anno)
    Try
      Dim dIca As Decimal = 0
      oCle.GetImpIca(dIca, "VEB500A")
      Assert.Equal(3D, dIca)
      Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p2, @p3, @p4, @p5)", " ", "OPZIONI", ".", " ", "ControllaConcorrenzaOggetti", "1")
      oCle.LeggiRegistro()
      Assert.Equal(1, oCle.nControllaConcorrenzaOggetti)
    Finally
      Sql("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 AND rp_nomprop = @p2", " ", "OPZIONI", "ControllaConcorrenzaOggetti")
      Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = 'V' AND mo_numord = 95002", Anno)
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The document type's options (LeggiRegistroDoc) read while the company has no document settings (anaditac): the
  ''' read fails; once the settings are there, the next read of the same type reads them (protocol numbering, ac_protdocric).
  ''' </summary>
  <Fact>
  Public Sub RegistroDoc_LetturaFallita_LettoAlTentativoSeguente()
    Prepara()
    Dim oProtdocric As Object = Leggi("SELECT ac_protdocric FROM anaditac WHERE codditt = 'DEMO'").Rows(0)!ac_protdocric
    Try
      Sql("UPDATE anaditac SET codditt = @p0 WHERE codditt = 'DEMO'", "DEMO-")
      oCle.strLastTiporkRegistroDoc = "."
      Assert.False(oCle.LeggiRegistroDoc("B"))
      Sql("UPDATE anaditac SET codditt = 'DEMO', ac_protdocric = @p0 WHERE codditt = @p1", "S", "DEMO-")
      Assert.True(oCle.LeggiRegistroDoc("B"), String.Join(" | ", lstMsg))
      Assert.Equal("S", oCle.strAutoNumProt)
    Finally
      Sql("UPDATE anaditac SET codditt = 'DEMO' WHERE codditt = @p0", "DEMO-")
      Sql("UPDATE anaditac SET ac_protdocric = @p0 WHERE codditt = 'DEMO'", oProtdocric)
      Pulisci()
    End Try
  End Sub

  ''' <summary>The documents listed by a where clause alone (GetElencoDocumenti without a page): all of them, the DDT among them.</summary>
  <Fact>
  Public Sub ElencoDocumentiSenzaPagina()
    Prepara()
    Try
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto) VALUES ('DEMO', 'B', @p0, @p1, 1, '2026-03-10', @p2)", Anno, Serie, Cliente)
#Disable Warning BC40000
      Dim ds As DataSet = oCle.GetElencoDocumenti("tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'V'")
#Enable Warning BC40000
      Assert.Equal(1, CLN__STD.NTSCInt(Assert.Single(ds.Tables("TESTMAG").Select())!tm_numdoc))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Rows taken from production commitments (ImportaRigheImpProd, the screen's pick of commitments): numbered on from the
  ''' last row by the company's step (IncremContatoreRiga, 10 here), each with its commitment's link and quantity.
  ''' </summary>
  <Fact>
  Public Sub RigheDaImpegniDiProduzione()
    Prepara()
    Try
      Nuovo()
      Riga("VEB500A", 1)
      oCle.nIncremContatoreRiga = 10
      Dim dttOrd As New DataTable
      For Each strCol As String In {"mo_tipork", "mo_serie", "mo_codart", "mo_descr"}
        dttOrd.Columns.Add(strCol, GetType(String))
      Next
      For Each strCol As String In {"mo_anno", "mo_numord", "mo_riga", "mo_fase", "xx_quadaass"}
        dttOrd.Columns.Add(strCol, GetType(Decimal))
      Next
      dttOrd.Rows.Add("Y", "P", "VEB500A", "Articolo A", Anno, 7, 1, 0, 2)
      dttOrd.Rows.Add("Y", "P", "VEB500B", "Articolo B", Anno, 7, 2, 0, 5)
      Assert.True(oCle.ImportaRigheImpProd(dttOrd), String.Join(" | ", lstMsg))
      Dim aRighe() As DataRow = oCle.dttEC.Select("", "ec_riga")
      Assert.Equal(New Integer() {1, 11, 21}, aRighe.Select(Function(r) CLN__STD.NTSCInt(r!ec_riga)).ToArray)
      Assert.Equal(2, CLN__STD.NTSCInt(aRighe(2)!ec_ipclriga))
      Assert.Equal(5D, CLN__STD.NTSCDec(aRighe(2)!ec_quant))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
