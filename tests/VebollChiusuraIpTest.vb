Imports System.IO
Imports Xunit

''' <summary>
''' 141/500: a production load (document "T") that closes its production order (OP, movord "H") at balance, saved
''' again through CLEVEBOLL: the production commitments (IP, movord "Y") still open on that order and their open pick
''' notes (NP, movprb "W") are closed at balance when the operator agrees (CheckIpApertiSuOpChiusi), the committed and
''' reserved quantities of their articles given back (artpro). A note that can't be closed (its article missing) is
''' told and logged, and the commitments stay open.
''' </summary>
Public Class VebollChiusuraIpTest
  Private Const Serie As String = "Y"
  Private Const Anno As Integer = 2026
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  ' The company's options row (anaditac), added when the company has none: with it the save also reaches
  ' TestPreSalvaTestmag_CheckEvasioneSaldoComp on the order rows closed at balance.
  Private bAnaditac As Boolean

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCle.oCldBoll.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each strTab As String In New String() {"testmag", "testmagc"}
      Sql("DELETE FROM " & strTab & " WHERE codditt = 'DEMO' AND tm_tipork IN ('T', 'U') AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Next
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork IN ('T', 'U') AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'T' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEBIPPF', 'VEBIPC1', 'VEBIPC2')")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEBIPPF', 'VEBIPC1', 'VEBIPC2')")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 95940001")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9594, 9595)")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum IN (9594, 9595)")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9594")
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 9594")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'")
  End Sub

  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    ' The operator agrees to the forced closing; any other question is answered no.
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") OrElse e.TipoEvento.StartsWith("MSG_NOYES") Then
                                     e.RetValue = If(e.Message.Contains("chiusura a saldo forzata di questi impegni"), "YES", "NO")
                                   End If
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    bAnaditac = Leggi("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0
    If bAnaditac Then Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
    For Each strArt As String In New String() {"VEBIPPF", "VEBIPC1"}
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo) VALUES ('DEMO', @p0, 'Articolo IP', 'PZ', 'N')", strArt)
    Next
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', 95940001, 'C', 'Conto dei carichi')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9594, 'Magazzino prodotti')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto, tb_flclavo) VALUES ('DEMO', 9595, 'Magazzino impegni', 95940001, ' ')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9595, 'Scarico a produzione', -1, 0, 0, 0, 0, 'N', 'S')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9594, 'Carico da produzione', 1, 0, 0, 0, 0, 'N', 'C')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9594, 'Carico produzione', 9594, 9594)")
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9594, 'Pagamento carichi')")
    ' The production order: 2 of VEBIPPF, open. Its commitments: 4 of VEBIPC1 and 1 of VEBIPC2 (valued 8 and 3),
    ' both in a pick note (rows 1 and 2), all open; committed and reserved accordingly.
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_datord, td_flevas) VALUES ('DEMO', 'H', @p0, @p1, 1, '2026-03-01', 'C')", Anno, Serie)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_datord, td_flevas) VALUES ('DEMO', 'Y', @p0, @p1, 1, '2026-03-01', 'C')", Anno, Serie)
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_magaz, mo_quant, mo_quaeva, mo_valore, mo_flevas) VALUES " &
        "('DEMO', 'H', @p0, @p1, 1, 1, 'VEBIPPF', 0, 9594, 2, 0, 0, 'C')", Anno, Serie)
    For nRiga As Integer = 1 To 2
      Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_magaz, mo_quant, mo_quaeva, mo_valore, mo_flevas, " &
          "mo_quapre, mo_flevapre, mo_tiporkor, mo_annoor, mo_serieor, mo_numordor, mo_rigaor) VALUES ('DEMO', 'Y', @p0, @p1, 1, @p2" &
          ", @p3, 0, 9595, @p4, 0, @p5, 'C', @p4, 'S', 'H', @p0, @p1, 1, 1)", Anno, Serie, nRiga, "VEBIPC" & nRiga, If(nRiga = 1, 4, 1), If(nRiga = 1, 8, 3))
      Sql("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_fase, mm_magaz, mm_quant, mm_nprquaeva, mm_nprvalore, mm_valore, " &
          "mm_nprflevas, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga) VALUES ('DEMO', 'W', @p0, @p1, 1, @p2, @p3" &
          ", 0, 9595, @p4, 0, 0, @p5, 'C', 'Y', @p0, @p1, 1, @p2)", Anno, Serie, nRiga, "VEBIPC" & nRiga, If(nRiga = 1, 4, 1), If(nRiga = 1, 8, 3))
      Sql("INSERT INTO artpro (codditt, ap_codart, ap_magaz, ap_fase, ap_impeg, ap_vimpeg, ap_prenot, ap_vprenot) VALUES ('DEMO', @p0, 9595, 0, " &
          "@p1, @p2, @p1, 0)", "VEBIPC" & nRiga, If(nRiga = 1, 4, 1), If(nRiga = 1, 8, 3))
    Next
    Sql("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_flevas) VALUES ('DEMO', 'W', @p0, @p1, 1, '2026-03-01', 'C')", Anno, Serie)
  End Sub

  Private Function Flag(ByVal strSQL As String, ByVal ParamArray par() As Object) As String
    Return CLN__STD.NTSCStr(Leggi(strSQL, par).Rows(0)(0))
  End Function

  Private Function Ip(ByVal nRiga As Integer) As String
    Return Flag("SELECT mo_flevas FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'Y' AND mo_anno = @p0 AND mo_serie = @p1 AND mo_numord = 1 AND mo_riga = @p2", Anno, Serie, nRiga)
  End Function

  Private Function Np(ByVal nRiga As Integer) As String
    Return Flag("SELECT mm_nprflevas FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = @p0 AND mm_serie = @p1 AND mm_numdoc = 1 AND mm_riga = @p2", Anno, Serie, nRiga)
  End Function

  Private Function Artpro(ByVal strCodart As String) As DataRow
    Return Leggi("SELECT ap_impeg, ap_vimpeg, ap_prenot FROM artpro WHERE codditt = 'DEMO' AND ap_codart = @p0 AND ap_magaz = 9595 AND ap_fase = 0", strCodart).Rows(0)
  End Function

  ''' <summary>The load opened again (no longer new, as the screen opens it) and saved through the entity.</summary>
  Private Sub RiapriESalva(ByVal lNum As Integer)
    Dim ds As New DataSet
    Assert.True(oCle.ApriDoc("DEMO", False, "T", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
    Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
    oCle.bNew = False
    lstMsg.Clear()
    Assert.True(oCle.SalvaDocumento("U"), String.Join(" | ", lstMsg))
  End Sub

  <Fact>
  Public Sub CaricoChiudeOp_ImpegniENotePrelievoChiusiASaldo()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      With oCle.dttET.Rows(0)
        !et_conto = 95940001
        !et_magaz = 9594
        !et_causale = 9594
        !et_tipobf = 9594
        !et_magimp = 9595
        !et_causcap = 9595
        !et_codpaga = 9594
      End With
      ' The load takes the order's 2 and closes it.
      Assert.True(oCle.AggiungiRigaCorpo(False, "VEBIPPF", 0, 0, 0, 0), String.Join(" | ", lstMsg))
      With oCle.dttEC.Rows(0)
        !ec_quant = 2
        !ec_ortipo = "H"
        !ec_oranno = Anno
        !ec_orserie = Serie
        !ec_ornum = 1
        !ec_orriga = 1
        !ec_salcon = "S"
      End With
      Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
      Assert.Equal("S", Flag("SELECT mo_flevas FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'H' AND mo_anno = @p0 AND mo_serie = @p1", Anno, Serie))

      ' VEBIPC2 is not among the articles: its note's row can't be closed; told, logged, the commitments kept open.
      RiapriESalva(lNum)
      Assert.Contains(lstMsg, Function(m) m.Contains("Non è stato possibile chiudere tutte le note di prelievo"))
      Dim strLog As String = File.ReadAllText(Path.Combine(oCle.oApp.Dir, "BNVEBOLL_" & Operatore & ".log"))
      Assert.Contains("Impossibile forzare la chiusura della nota di prelievo anno 2026, serie 'Y', numero: 1, riga: 2", strLog)
      Assert.Contains("Impossibile forzare la chiusura dell'Impegno di produzione anno 2026, serie 'Y', numero: 1, riga: 1", strLog)
      Assert.Equal("S", Np(1))
      ' The closed row's reserved value is zeroed; its value stays.
      Assert.Equal(8D, CLN__STD.NTSCDec(Leggi("SELECT mm_valore FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = @p0 AND mm_serie = @p1" &
                                              " AND mm_numdoc = 1 AND mm_riga = 1", Anno, Serie).Rows(0)(0)))
      Assert.Equal("C", Np(2))
      Assert.Equal("C", Ip(1))
      Assert.Equal("C", Ip(2))
      Assert.Equal(0D, CLN__STD.NTSCDec(Artpro("VEBIPC1")!ap_prenot))
      Assert.Equal(4D, CLN__STD.NTSCDec(Artpro("VEBIPC1")!ap_impeg))

      ' With the article there, the next save closes the rest: both commitments, the second note's row.
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo) VALUES ('DEMO', 'VEBIPC2', 'Articolo IP', 'PZ', 'N')")
      RiapriESalva(lNum)
      Assert.Contains(lstMsg, Function(m) m.Contains("chiusura a saldo forzata di questi impegni"))
      Assert.DoesNotContain(lstMsg, Function(m) m.Contains("Non è stato possibile"))
      For nRiga As Integer = 1 To 2
        Assert.Equal("S", Np(nRiga))
        Assert.Equal("S", Ip(nRiga))
        Dim dtr As DataRow = Artpro("VEBIPC" & nRiga)
        Assert.Equal(0D, CLN__STD.NTSCDec(dtr!ap_impeg))
        Assert.Equal(0D, CLN__STD.NTSCDec(dtr!ap_vimpeg))
        Assert.Equal(0D, CLN__STD.NTSCDec(dtr!ap_prenot))
      Next
    Finally
      Pulisci()
    End Try
  End Sub
End Class
