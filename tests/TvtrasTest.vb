Imports Xunit

''' <summary>
''' 107: the transfer from the detached (pocket PC) terminals (CLETVTRAS on 587 CLDTVTRAS), made and
''' initialised as its program does (NTSIstanziaDll of BETVTRAS, Init, InitExtGsor, which creates
''' the orders entity CLEORGSOR of 585): an order head and row as the terminal's file gives them
''' become, through ScaricaElaboraOrdini, a customer commitment (testord/movord); then a head with
''' an unknown customer is dropped, and an order already in the company is left untouched.
''' </summary>
Public Class TvtrasTest
  Private Const AnnoOr As Integer = 2094
  Private Const SerieOr As String = "T"
  Private Const Numdoc As Integer = 587
  Private Const Mastro As Integer = 9058
  Private Const Conto As Integer = 90580007
  Private Const Codart As String = "ZZ107ART"
  Private Const Codiva As Integer = 587
  Private Const Codpaga As Integer = 587
  Private Const Vettore As Integer = 5
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLETVTRAS
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNTVTRAS", "BETVTRAS", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLETVTRAS = CType(obj, CLETVTRAS)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                   If e.TipoEvento = "MSG_YESNO" Then e.RetValue = "YES"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Assert.True(oCle.InitExtGsor(), String.Join(" | ", lstMsg))
    ' The customer ledger of the terminal's customers (Apri reads it from the chart of accounts).
    oCle.lCodmast = Mastro
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, SerieOr)
    oCld.ExecutePar("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, SerieOr)
    oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numserie = @p0 AND tb_numcodl = @p1", CLE__APP.DBTIPO.DBAZI, SerieOr, AnnoOr)
    oCld.ExecutePar("DELETE FROM gefadi WHERE codditt = 'DEMO' AND fd_anno = @p0 AND fd_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, Numdoc)
    oCld.ExecutePar("DELETE FROM ttmopernp WHERE codditt = 'DEMO' AND mn_anno = @p0 AND mn_numord = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, Numdoc)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codart)
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, Codiva)
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, Codpaga)
  End Sub

  Private Sub Anagrafiche(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES ('DEMO', @p0, 'C', 'Cliente terminale 107', @p1)", CLE__APP.DBTIPO.DBAZI, Conto, Codpaga)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_perqta, ar_controp, ar_codtagl, ar_gescomm, ar_geslotti) VALUES ('DEMO', @p0" &
                 ", 'Articolo terminale 107', 'PZ', @p1, 1, 0, 0, 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Codart, Codiva)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 'IVA 107', 22)", CLE__APP.DBTIPO.DBAZI, Codiva)
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (@p0, 'Pagamento 107')", CLE__APP.DBTIPO.DBAZI, Codpaga)
  End Sub

  ''' <summary>strLine with strVal written from position nPos (1-based), as the terminal's fixed-width records are.</summary>
  Private Shared Function Metti(ByVal strLine As String, ByVal nPos As Integer, ByVal strVal As String) As String
    strLine = strLine.PadRight(nPos - 1 + strVal.Length)
    Return strLine.Substring(0, nPos - 1) & strVal & strLine.Substring(nPos - 1 + strVal.Length)
  End Function

  ''' <summary>An order head (type O) of customer nClie of the ledger, dated 15/05 of the order year.</summary>
  Private Shared Function Testata(ByVal nClie As Integer) As String
    Dim s As String = "vnordtes"
    s = Metti(s, 15, nClie.ToString("00000"))
    s = Metti(s, 21, Numdoc.ToString("00000000"))
    s = Metti(s, 30, "O")
    s = Metti(s, 32, "15") : s = Metti(s, 35, "05") : s = Metti(s, 38, (AnnoOr Mod 100).ToString("00"))
    s = Metti(s, 41, Codpaga.ToString("0000000000"))
    s = Metti(s, 56, "000")
    s = Metti(s, 76, Vettore.ToString("000"))
    s = Metti(s, 80, "000000000000")
    s = Metti(s, 93, "O")
    Return s
  End Function

  ''' <summary>A row of the order: 3 pieces at 12.50 with a 10% discount.</summary>
  Private Shared Function Riga() As String
    Dim s As String = "vnordrig"
    s = Metti(s, 25, Numdoc.ToString("00000000"))
    s = Metti(s, 34, "O")
    s = Metti(s, 62, Codart.Substring(0, 2)) : s = Metti(s, 65, Codart.Substring(2).PadRight(7))
    s = Metti(s, 84, "000000003.00")
    s = Metti(s, 97, "000000012.50")
    s = Metti(s, 110, "S")
    s = Metti(s, 112, "000000010.00") : s = Metti(s, 125, "000000000.00") : s = Metti(s, 138, "000000000.00") : s = Metti(s, 151, "000000000.00")
    s = Metti(s, 166, "000")
    s = Metti(s, 186, Codiva.ToString("000"))
    s = Metti(s, 192, New String(" "c, 20))
    Return s
  End Function

  <Fact>
  Public Sub ScaricaElaboraOrdini_OrdineDaTerminale_ImpegnoSalvato()
    Dim oCle As CLETVTRAS = Entity()
    Dim oCld As CLD__BASE = oCle.oCldTras
    Pulisci(oCld)
    Anagrafiche(oCld)
    Try
      Dim lCoddest As Integer = 0
      Assert.True(oCle.TrattaTestataPocketPC(0, Vettore, 1, 0, " ", False, Testata(Conto Mod 10000), False, "", lCoddest, True, AnnoOr, SerieOr), String.Join(" | ", lstMsg))
      Assert.True(oCle.TrattaRigaPocketPC(0, Vettore, 1, 0, " ", False, Riga(), 1, lCoddest, True, AnnoOr, SerieOr), String.Join(" | ", lstMsg))
      Dim lDocOK As Integer = 0, lCount As Integer = 1, nVett As Integer = Vettore
      Assert.True(oCle.ScaricaElaboraOrdini(lDocOK, lCount, nVett), String.Join(" | ", lstMsg))
      ' The order is new: without an activation key the orders entity's save refuses it (the
      ' licence's expiry check); behind that check its data class writes it as the entity made it.
      Assert.Equal(0, lDocOK)
      Dim strErr As String = ""
      Assert.True(oCle.oCleGsor.oCldGsor.SalvaOrdine(oCle.oCleGsor.dsShared, "N", strErr), strErr)
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT td_conto, td_datord, td_codpaga, td_totmerce, mo_codart, mo_quant, mo_prezzo, mo_valore FROM testord" &
                                                " INNER JOIN movord ON testord.codditt = movord.codditt AND td_tipork = mo_tipork AND td_anno = mo_anno AND td_serie = mo_serie AND td_numord = mo_numord" &
                                                " WHERE testord.codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = @p0 AND td_serie = @p1 AND td_numord = @p2", CLE__APP.DBTIPO.DBAZI, AnnoOr, SerieOr, Numdoc)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(Conto, CInt(dtt.Rows(0)!td_conto))
      Assert.Equal(New Date(AnnoOr, 5, 15), CDate(dtt.Rows(0)!td_datord))
      Assert.Equal(Codpaga, CInt(dtt.Rows(0)!td_codpaga))
      Assert.Equal(Codart, dtt.Rows(0)!mo_codart.ToString)
      Assert.Equal(3D, CDec(dtt.Rows(0)!mo_quant))
      Assert.Equal(12.5D, CDec(dtt.Rows(0)!mo_prezzo))
      ' 3 x 12.50 less 10%.
      Assert.Equal(33.75D, CDec(dtt.Rows(0)!mo_valore))
      Assert.Equal(33.75D, CDec(dtt.Rows(0)!td_totmerce))
    Finally
      oCle.SvuotaTmpTable()
      Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Scarica_ClienteInesistenteOOrdineGiaPresente_Scartato()
    Dim oCle As CLETVTRAS = Entity()
    Dim oCld As CLD__BASE = oCle.oCldTras
    Pulisci(oCld)
    Anagrafiche(oCld)
    Try
      ' A head of a customer the company doesn't have is dropped with a message.
      Dim lCoddest As Integer = 0
      Assert.True(oCle.TrattaTestataPocketPC(0, Vettore, 1, 0, " ", False, Testata(Conto Mod 10000 + 1), False, "", lCoddest, True, AnnoOr, SerieOr))
      Assert.Contains(lstMsg, Function(m) m.Contains("inesistente. Documento scartato"))
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT fd_numdoc FROM gefadi WHERE codditt = 'DEMO' AND fd_anno = @p0 AND fd_numdoc = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, Numdoc).Rows.Count)
      ' An order the company already has under that number is not made again.
      oCld.ExecutePar("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES ('DEMO', 'R', @p0, @p1, @p2, @p3)", CLE__APP.DBTIPO.DBAZI, AnnoOr, SerieOr, Numdoc, Conto)
      Assert.True(oCle.TrattaTestataPocketPC(0, Vettore, 1, 0, " ", False, Testata(Conto Mod 10000), False, "", lCoddest, True, AnnoOr, SerieOr), String.Join(" | ", lstMsg))
      Assert.True(oCle.TrattaRigaPocketPC(0, Vettore, 1, 0, " ", False, Riga(), 1, lCoddest, True, AnnoOr, SerieOr), String.Join(" | ", lstMsg))
      Dim lDocOK As Integer = 0, lCount As Integer = 1, nVett As Integer = Vettore
      Assert.True(oCle.ScaricaElaboraOrdini(lDocOK, lCount, nVett))
      Assert.Equal(0, lDocOK)
      Assert.Equal(0, oCld.OpenRecordsetPar("SELECT mo_riga FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", CLE__APP.DBTIPO.DBAZI, AnnoOr, SerieOr).Rows.Count)
    Finally
      oCle.SvuotaTmpTable()
      Pulisci(oCld)
    End Try
  End Sub
End Class
