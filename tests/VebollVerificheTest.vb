Imports Xunit

''' <summary>
''' 141: what a sales document (a DDT "B", CLEVEBOLL on CLEMGDOCU) asks of the framework and the common
''' entity on its head and its save: the tender code (tabappa), the stock of a location (lotcpro),
''' the plafond of a declaration of intent (dichint) and the document's PDF (GeneraAllole).
''' </summary>
Public Class VebollVerificheTest
  Private Const Serie As String = "H"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95000021
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private oComm As CLELBMENU
  Private lstPulizia As New List(Of Action)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  ''' <summary>An option of the documents (regprop, the common row: its folder is not there), removed after the test.</summary>
  Private Sub Opzione(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strNome As String, ByVal strValore As String)
    Dim strWhere As String = "rp_idaz = @p4 AND rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_nomprop = @p3"
    Sql("DELETE FROM regprop WHERE " & strWhere, strLiv1, strLiv2, strLiv3, strNome, " ")
    Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", " ", strLiv1, strLiv2, strLiv3, " ", strNome, strValore)
    lstPulizia.Add(Sub() Sql("DELETE FROM regprop WHERE " & strWhere, strLiv1, strLiv2, strLiv3, strNome, " "))
  End Sub

  Private Sub Pulisci()
    For Each a As Action In lstPulizia
      a()
    Next
    lstPulizia.Clear()
    Dim strDoc As String = " WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1"
    Sql("DELETE FROM testmag" & strDoc, Anno, Serie)
    Sql("DELETE FROM testmagc" & strDoc, Anno, Serie)
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM allole WHERE codditt = 'DEMO' AND ao_annodoc = @p0 AND ao_seriedoc = @p1", Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEH2A'")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart = 'VEH2A'")
    Sql("DELETE FROM lotcpro WHERE codditt = 'DEMO' AND lp_codart = 'VEH2A'")
    Sql("DELETE FROM tabciva WHERE tb_codciva IN (9531, 9532)")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9531")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9531")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9531")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9531")
    Sql("DELETE FROM tabappa WHERE codditt = 'DEMO' AND tb_codappa IN (9531, 9532)")
    Sql("DELETE FROM dichint WHERE codditt = 'DEMO' AND di_anno = @p0 AND di_numero = 9531", Anno)
  End Sub

  ''' <summary>The entity as the document screen makes it, and a customer, an article, a warehouse, a causal that unloads, a kind of note and a payment.</summary>
  Private Sub Prepara(ByVal nCodiva As Integer)
    Dim oApp As CLE__APP = NuovaApp()
    oComm = New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    AddHandler oComm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.TipoEvento & ":" & e.Message)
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
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, tb_tipiva) VALUES (9531, 'Ordinaria 22', 22, 1), (9532, 'Non imponibile art. 8', 0, 3)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente verifiche')", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gesubic) VALUES ('DEMO', 'VEH2A', 'Articolo verifiche', 'PZ', @p0, 'N', 'N')", nCodiva)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9531, 'Magazzino verifiche')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9531, 'Vendita verifiche', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9531, 'DDT verifiche', 9531, 9531)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9531, 'Pagamento verifiche')")
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>A new DDT with its head set as a user sets it.</summary>
  Private Function Nuovo() As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    With oCle.dttET.Rows(0)
      !et_conto = Cliente
      !et_magaz = 9531
      !et_causale = 9531
      !et_tipobf = 9531
      !et_codpaga = 9531
    End With
    Return lNum
  End Function

  ''' <summary>A row as the grid gives it, saved.</summary>
  Private Sub Riga(ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal nCodiva As Integer, Optional ByVal strUbicaz As String = " ")
    Assert.True(oCle.AggiungiRigaCorpo(False, "VEH2A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    Dim n As Integer = oCle.dttEC.Rows.Count - 1
    oCle.dttEC.Rows(n)!ec_quant = dQuant
    oCle.dttEC.Rows(n)!ec_prezzo = dPrezzo
    oCle.dttEC.Rows(n)!ec_codiva = nCodiva
    oCle.dttEC.Rows(n)!ec_controp = 95000002
    If strUbicaz <> " " Then
      ' The article's location flag (ar_gesubic) as the row keeps it (the row entry doesn't copy it yet).
      oCle.dttEC.Rows(n)!xxo_gesubic = "S"
      oCle.dttEC.Rows(n)!ec_ubicaz = strUbicaz
    End If
    Assert.True(oCle.RecordSalva(n, False, Nothing), String.Join(" | ", lstMsg))
  End Sub

  ''' <summary>
  ''' The entity's save of a new document, refused without an activation key by the licence's expiry
  ''' check (TestPreSalvaSTD, CheckExpireDate) before the checks that follow it in TestPreSalvaTestmag.
  ''' </summary>
  Private Sub SalvaRifiutatoDallaScadenza()
    lstMsg.Clear()
    Assert.False(oCle.SalvaDocumento("N"))
    Assert.Contains(lstMsg, Function(m) m.Contains("scadenza della chiave di attivazione"))
    lstMsg.Clear()
  End Sub

  ''' <summary>Behind the expiry check (as CrgsofTest saves): the data class writes the document as the entity hands it over after its checks.</summary>
  Private Sub ScriviDocumento()
    Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
  End Sub

  Private Function Salvati() As Integer
    Return Leggi("SELECT tm_numdoc FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie).Rows.Count
  End Function

  ''' <summary>
  ''' A tender code typed on the head is checked against tabappa (linked to the customer, in its
  ''' validity, open) and its data copied to the head; one of another customer or closed is refused.
  ''' </summary>
  <Fact>
  Public Sub CodiceAppalto_ControllatoECopiatoInTestata()
    Prepara(9531)
    Try
      Sql("INSERT INTO tabappa (codditt, tb_codappa, tb_desappa, tb_conto, tb_idcig, tb_idcup, tb_riford, tb_datainival, tb_datafinval, tb_chiuso) VALUES " &
          "('DEMO', 9531, 'Appalto scuole', @p0, 'CIG9531', 'CUP9531', 'Ord. 12', '2020-01-01', '2099-12-31', 'N'), " &
          "('DEMO', 9532, 'Appalto chiuso', @p0, 'CIG9532', 'CUP9532', 'Ord. 13', '2020-01-01', '2099-12-31', 'S')", Cliente)
      Nuovo()
      oCle.dttET.Rows(0)!et_codappa = 9531
      Assert.Equal(9531, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codappa))
      Assert.Equal("Appalto scuole", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!xx_desappa))
      Assert.Equal("CIG9531", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!et_cig))
      Assert.Equal("CUP9531", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!et_cup))
      ' A closed tender, or one that doesn't exist for the customer, is refused: the code stays.
      lstMsg.Clear()
      oCle.dttET.Rows(0)!et_codappa = 9532
      Assert.Contains(lstMsg, Function(m) m.Contains("risulta chiuso"))
      oCle.dttET.Rows(0)!et_codappa = 9533
      Assert.Contains(lstMsg, Function(m) m.Contains("non ha il cliente/fornitore corrente collegato"))
      Assert.Equal(9531, CLN__STD.NTSCInt(oCle.dttET.Rows(0)!et_codappa))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' With the check of the locations on unload (option CheckUbicazInScarico), a DDT unloading more
  ''' than the stock of the row's location (lotcpro) is not saved; within it, it is.
  ''' </summary>
  <Fact>
  Public Sub Ubicazione_EsistenzaDaiProgressiviLotti()
    Prepara(9531)
    Try
      Sql("UPDATE artico SET ar_gesubic = 'S' WHERE codditt = 'DEMO' AND ar_codart = 'VEH2A'")
      Opzione("BSVEBOLL", "OPZIONI", ".", "CheckUbicazInScarico", "-1")
      Sql("INSERT INTO lotcpro (codditt, lp_codart, lp_magaz, lp_fase, lp_lotto, lp_ubicaz, lp_esist, lp_ordin, lp_prenot, lp_impeg) VALUES " &
          "('DEMO', 'VEH2A', 9531, 0, 0, 'A1', 2, 0, 0, 0), ('DEMO', 'VEH2A', 9531, 0, 0, 'B2', 50, 0, 0, 0)")
      Nuovo()
      Riga(3, 10D, 9531, "A1")
      ' Behind the expiry check, the save's own location check (TestPreSalvaTestmag_CheckUbicaz).
      SalvaRifiutatoDallaScadenza()
      Assert.False(oCle.TestPreSalvaTestmag_CheckUbicaz())
      Assert.Contains(lstMsg, Function(m) m.Contains("ubicazione |A1|") OrElse (m.Contains("A1") AndAlso m.Contains("inferiore alla quantità")))
      Assert.Equal(0, Salvati())
      ' With 5 in the location the 3 can go.
      Sql("UPDATE lotcpro SET lp_esist = 5 WHERE codditt = 'DEMO' AND lp_codart = 'VEH2A' AND lp_ubicaz = 'A1'")
      Assert.True(oCle.TestPreSalvaTestmag_CheckUbicaz(), String.Join(" | ", lstMsg))
      ScriviDocumento()
      Assert.Equal(1, Salvati())
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A DDT under a customer's declaration of intent (two declarations a document, linked documents):
  ''' with what other documents used of its plafond it passes the plafond and is not saved; within
  ''' it, it is saved with the amount it takes of the declaration.
  ''' </summary>
  <Fact>
  Public Sub DichiarazioneIntento_SforamentoPlafondBloccaIlSalvataggio()
    Prepara(9532)
    Dim strDi2 As String = ""
    Try
      strDi2 = CLN__STD.NTSCStr(Leggi("SELECT ac_di2dich FROM anaditac WHERE codditt = 'DEMO'").Rows(0)!ac_di2dich)
      Sql("UPDATE anaditac SET ac_di2dich = 'S' WHERE codditt = 'DEMO'")
      Opzione("BSDIGEDI", "OPZIONI", ".", "CollegaMGDI", "-1")
      Sql("INSERT INTO dichint (codditt, di_tipo, di_anno, di_numero, di_conto, di_tipodich, di_impmaxplaf, di_datainval, di_datascad) VALUES " &
          "('DEMO', 'C', @p0, 9531, @p1, '1', 1000, '2026-01-01', '2026-12-31')", Anno, Cliente)
      ' An earlier DDT of the customer took 500 of it.
      Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto) VALUES ('DEMO', 'B', @p0, @p1, 900, @p2)", Anno, Serie, Cliente)
      Sql("INSERT INTO testmagc (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_dianno, tm_dinumero, tm_diimporto) VALUES ('DEMO', 'B', @p0, @p1, 900, @p0, 9531, 500)", Anno, Serie)
      ' The declarations of intent are a module of the company's key (bit 2097152 of its masks), as a licensed company's entity holds it.
      oCle.lModuliSupDittaDitt = 2097152
      Nuovo()
      oCle.dttET.Rows(0)!et_datdoc = New Date(Anno, 6, 10)
      Riga(8, 100D, 9532)
      oCle.dttETC.Rows(0)!tm_dianno = Anno
      oCle.dttETC.Rows(0)!tm_dinumero = 9531
      oCle.dttETC.Rows(0)!tm_diimporto = 800
      ' A declaration the customer doesn't have is refused.
      oCle.dttETC.Rows(0)!tm_dinumero = 9539
      ' Behind the expiry check, the save's own check of the declarations (TestPreSalvaTestmag_CheckDichint).
      SalvaRifiutatoDallaScadenza()
      Dim strTipo As String = "F"
      Assert.False(oCle.TestPreSalvaTestmag_CheckDichint(strTipo))
      Assert.Contains(lstMsg, Function(m) m.Contains("Dichiarazione di intento inesistente"))
      oCle.dttETC.Rows(0)!tm_dinumero = 9531
      lstMsg.Clear()
      Assert.False(oCle.TestPreSalvaTestmag_CheckDichint(strTipo))
      Assert.Contains(lstMsg, Function(m) m.Contains("SFORAMENTO") AndAlso m.Contains("1300") AndAlso m.Contains("Impossibile salvare"))
      Assert.Equal(0, Leggi("SELECT tm_numdoc FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc <> 900", Anno, Serie).Rows.Count)
      ' When the earlier DDT took 100, the 800 fit: the DDT is saved with its share of the declaration.
      Sql("UPDATE testmagc SET tm_diimporto = 100 WHERE codditt = 'DEMO' AND tm_serie = @p0 AND tm_numdoc = 900", Serie)
      Assert.True(oCle.TestPreSalvaTestmag_CheckDichint(strTipo), String.Join(" | ", lstMsg))
      ScriviDocumento()
      Dim dtt As DataTable = Leggi("SELECT tm_dinumero, tm_diimporto FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc <> 900", Anno, Serie)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(9531, CLN__STD.NTSCInt(dtt.Rows(0)!tm_dinumero))
      Assert.Equal(800D, CLN__STD.NTSCDec(dtt.Rows(0)!tm_diimporto))
    Finally
      Sql("UPDATE anaditac SET ac_di2dich = @p0 WHERE codditt = 'DEMO'", strDi2)
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' With option GeneraAllole a saved DDT gets its PDF, printed through the report engine from the
  ''' document's layout and attached to it (allole); without the layout the save says so.
  ''' </summary>
  <Fact>
  Public Sub GeneraAllole_PdfDelDocumentoAllegato()
    Prepara(9531)
    Dim strRpt As String = IO.Path.Combine(oCle.oApp.RptDir.Replace("\"c, IO.Path.DirectorySeparatorChar), "BSVEBOLL.RPT")
    Try
      Opzione("BSVEBOLL", "OPZIONI", ".", "GeneraAllole", "-1")
      If IO.File.Exists(strRpt) Then IO.File.Delete(strRpt)
      Dim lNum As Integer = Nuovo()
      Riga(2, 10D, 9531)
      ' Behind the expiry check: the document written, then its PDF as the save makes it once written
      ' (bGeneraAllole: the common entity's CreazionePDFDocumento).
      SalvaRifiutatoDallaScadenza()
      Assert.True(oCle.bGeneraAllole)
      ScriviDocumento()
      Assert.False(oComm.CreazionePDFDocumento("DEMO", "B", Anno, Serie, lNum, 0, False))
      Assert.Contains(lstMsg, Function(m) m.Contains("BSVEBOLL.RPT") AndAlso m.Contains("non trovato"))
      Assert.Equal(0, Leggi("SELECT ao_nomedoc FROM allole WHERE codditt = 'DEMO' AND ao_annodoc = @p0 AND ao_seriedoc = @p1", Anno, Serie).Rows.Count)
      ' With the layout: the PDF is written and attached.
      IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strRpt))
      IO.File.WriteAllText(strRpt, "TABLE testmag tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_totdoc" & vbLf)
      lNum = Nuovo()
      Riga(3, 10D, 9531)
      ScriviDocumento()
      Assert.True(oComm.CreazionePDFDocumento("DEMO", "B", Anno, Serie, lNum, 0, False), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Leggi("SELECT ao_nomedoc, ao_cartella FROM allole WHERE codditt = 'DEMO' AND ao_tipo = 'O' AND ao_tipodoc = 'B' AND ao_annodoc = @p0" &
                                   " AND ao_seriedoc = @p1 AND ao_numdoc = @p2", Anno, Serie, lNum)
      Assert.Equal(1, dtt.Rows.Count)
      Dim strPdf As String = IO.Path.Combine(CLN__STD.NTSCStr(dtt.Rows(0)!ao_cartella), CLN__STD.NTSCStr(dtt.Rows(0)!ao_nomedoc))
      Assert.True(IO.File.Exists(strPdf), strPdf)
      Dim strTesto As String = IO.File.ReadAllText(strPdf)
      Assert.Contains("Rows of testmag: 1", strTesto)
    Finally
      If IO.File.Exists(strRpt) Then IO.File.Delete(strRpt)
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A DDT in exemption (et_codese of VAT type 3) with no declaration linked takes the customer's only
  ''' one in force with plafond left (option Sel_Dichiarazione_Autom) and is saved with it.
  ''' </summary>
  <Fact>
  Public Sub DichiarazioneIntento_AgganciataInAutomatico()
    Prepara(9532)
    Try
      Opzione("BSDIGEDI", "OPZIONI", ".", "CollegaMGDI", "-1")
      Opzione("OPZIONI", ".", ".", "Sel_Dichiarazione_Autom", "-1")
      Sql("INSERT INTO dichint (codditt, di_tipo, di_anno, di_numero, di_conto, di_tipodich, di_impmaxplaf, di_datainval, di_datascad, di_revocata) VALUES " &
          "('DEMO', 'C', @p0, 9531, @p1, '1', 1000, '2026-01-01', '2026-12-31', 'N'), " &
          "('DEMO', 'C', @p2, 9531, @p1, '1', 1000, '2025-01-01', '2025-12-31', 'N')", Anno, Cliente, Anno - 1)
      oCle.lModuliSupDittaDitt = 2097152
      Nuovo()
      oCle.dttET.Rows(0)!et_datdoc = New Date(Anno, 6, 10)
      oCle.dttET.Rows(0)!et_codese = 9532
      Riga(2, 100D, 9532)
      ' Behind the expiry check, the save's own check of the declarations (TestPreSalvaTestmag_CheckDichint) links it.
      SalvaRifiutatoDallaScadenza()
      Assert.True(oCle.TestPreSalvaTestmag_CheckDichint("F"), String.Join(" | ", lstMsg))
      ScriviDocumento()
      Dim dtt As DataTable = Leggi("SELECT tm_dianno, tm_dinumero FROM testmagc WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
      Assert.Equal(Anno, CLN__STD.NTSCInt(dtt.Rows(0)!tm_dianno))
      Assert.Equal(9531, CLN__STD.NTSCInt(dtt.Rows(0)!tm_dinumero))
    Finally
      Sql("DELETE FROM dichint WHERE codditt = 'DEMO' AND di_anno = @p0 AND di_numero = 9531", Anno - 1)
      Pulisci()
    End Try
  End Sub
  ''' <summary>
  ''' A point-of-sale DDT already taken into a cash closure (tm_progchiu), with the option that locks such documents on
  ''' (BloccoDocumentiInChiusura, stored -1 as the options are): its deletion is refused (TestPreCancellaTestmag_GPV).
  ''' </summary>
  <Fact>
  Public Sub DocumentoInChiusuraDiCassa_CancellazioneRifiutata()
    Prepara(9531)
    Try
      Opzione("BSREGSRE", "OPZIONI", ".", "BloccoDocumentiInChiusura", "-1")
      Nuovo()
      oCle.dttETC.Rows(0)!tm_retail = "S"
      oCle.dttETC.Rows(0)!tm_progchiu = 7
      lstMsg.Clear()
      Assert.False(oCle.TestPreCancellaTestmag_GPV())
      Assert.Contains(lstMsg, Function(m) m.Contains("chiusura di cassa"))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
