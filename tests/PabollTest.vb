Imports Xunit

''' <summary>181: the professional fee documents entity (CLEPABOLL on CLE__BASN, CLDPABOLL of 323 and the common CLELBMENU).</summary>
Public Class PabollTest
  Private lstMsg As New List(Of String)
  Private Const Chiave As String = " WHERE codditt = 'DEMO' AND tm_anno = 2091 AND tm_serie = 'T'"

  Private Function Entity() As CLEPABOLL
    Dim oApp As CLE__APP = NuovaApp()
    Dim oLb As New CLELBMENU
    Assert.True(oLb.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oCle As New CLEPABOLL
    Assert.True(oCle.Init(oApp, Nothing, oLb, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Return oCle
  End Function

  ''' <summary>An invoice 2091/T/1 of account 91810 with two lines.</summary>
  Private Sub CreaFattura(ByVal oCle As CLEPABOLL)
    Pulisci(oCle)
    With oCle.oCldBoll
      .Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', 91810, 'C', 'Studio di prova')")
      .Execute("INSERT INTO testpar (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_ultagg) VALUES ('DEMO', '1', 2091, 'T', 1, 91810, '2091-03-10', 244, '2091-03-10')")
      .Execute("INSERT INTO movpar (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_descr, mm_valore) VALUES ('DEMO', '1', 2091, 'T', 1, 1, 'Consulenza', 100)")
      .Execute("INSERT INTO movpar (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_descr, mm_valore) VALUES ('DEMO', '1', 2091, 'T', 1, 2, 'Pratica', 100)")
    End With
  End Sub

  Private Sub Pulisci(ByVal oCle As CLEPABOLL)
    oCle.oCldBoll.Execute("DELETE FROM movpar" & Chiave.Replace("tm_", "mm_"))
    oCle.oCldBoll.Execute("DELETE FROM testpar" & Chiave)
    oCle.oCldBoll.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 91810")
  End Sub

  <Fact>
  Public Sub ApriDoc_CaricaTestataERighe()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    Try
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "1", 2091, "T", 1, ds))
      Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
      Assert.Equal(91810, CLN__STD.NTSCInt(dtrT!et_conto))
      Assert.StartsWith("Studio di prova", CLN__STD.NTSCStr(dtrT!xx_conto))
      Assert.Equal(2, ds.Tables("CORPO").Rows.Count)
      Assert.Equal("Pratica", CLN__STD.NTSCStr(ds.Tables("CORPO").Rows(1)!ec_descr))
      Assert.Equal(2, oCle.lCrighe)
    Finally
      Pulisci(oCle)
    End Try
  End Sub

  <Fact>
  Public Sub NuovoDocumento_NumeroGiaUsatoDaNotaDiCredito()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    Try
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", True, "1", 2091, "T", 0, ds))
      ' Credit notes count their numbers with the invoices: number 1 is taken.
      Assert.False(oCle.NuovoDocumento("DEMO", "2", 2091, "T", 1))
      Assert.Contains(lstMsg, Function(s) s.Contains("Esiste già un documento"))
      ' A free number opens the new document; a date past the licence's expiry can't be saved.
      Assert.True(oCle.NuovoDocumento("DEMO", "2", 2091, "T", 2))
      Assert.True(oCle.CheckExpireDate("31/12/9998"))
      Assert.Contains(lstMsg, Function(s) s.Contains("scadenza della chiave di attivazione"))
    Finally
      Pulisci(oCle)
    End Try
  End Sub
  <Fact>
  Public Sub SalvaDocumento_ScriveDocumentoENonRiusaIlNumero()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    oCle.oCldBoll.Execute("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'P1' AND tb_numserie = 'T' AND tb_numcodl = 2091")
    Try
      ' A new invoice as the entity hands it to its data class: head TESTA and lines CORPO.
      Dim ds As New DataSet
      Assert.True(oCle.oCldBoll.ApriDocumento("DEMO", True, "1", 2091, "T", 0, "N", ds, 0))
      Assert.True(CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("TESTPAR"), "TESTPAR", "TESTA", "tm_", "et_"))
      Assert.True(CLN__STD.CambiaPrefissoCampiDatatable(ds.Tables("MOVPAR"), "MOVPAR", "CORPO", "mm_", "ec_"))
      ds.Tables("TESTA").Rows.Add(ds.Tables("TESTA").NewRow)
      With ds.Tables("TESTA").Rows(0)
        !codditt = "DEMO" : !et_tipork = "1" : !et_anno = 2091 : !et_serie = "T" : !et_numdoc = 2 : !et_conto = 91810 : !et_datdoc = New Date(2091, 3, 11)
      End With
      Dim dtr As DataRow = ds.Tables("CORPO").NewRow
      dtr!ec_riga = 1 : dtr!ec_descr = "Parere" : dtr!ec_valore = 80
      ds.Tables("CORPO").Rows.Add(dtr)
      Dim strMsg As String = ""
      Assert.True(oCle.oCldBoll.SalvaDocumento(ds, "N", False, False, Date.Today, strMsg))
      Assert.Equal(1, oCle.oCldBoll.OpenRecordset("SELECT mm_riga FROM movpar" & Chiave.Replace("tm_", "mm_") & " AND mm_numdoc = 2 AND mm_descr = 'Parere'").Rows.Count)
      Assert.Equal(2, oCle.oCldBoll.LegNuma("DEMO", "P1", "T", 2091, False))
      ' The counter has given number 2: a second new invoice with it takes the next one.
      Assert.False(oCle.oCldBoll.SalvaDocumento(ds, "N", False, False, Date.Today, strMsg))
      Assert.StartsWith("*N*", strMsg)
      Assert.Equal(3, CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)!et_numdoc))
    Finally
      oCle.oCldBoll.Execute("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'P1' AND tb_numserie = 'T' AND tb_numcodl = 2091")
      Pulisci(oCle)
    End Try
  End Sub

  ''' <summary>A collection charge typed on a document that doesn't charge it goes back to 0, as the message tells.</summary>
  <Fact>
  Public Sub SpeseIncasso_SenzaAddebito_TornanoAZero()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    Try
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "1", 2091, "T", 1, ds))
      Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
      dtrT!et_flspinc = "N"
      dtrT!et_speinc = 5
      Assert.Contains(lstMsg, Function(s) s.Contains("spese incasso devono essere a 0"))
      Assert.Equal(0D, CLN__STD.NTSCDec(dtrT!et_speinc))
    Finally
      Pulisci(oCle)
    End Try
  End Sub

  ''' <summary>A line whose sales account asks for an accrual period is refused without one, also when a "D" line on that account comes first.</summary>
  <Fact>
  Public Sub CheckContropartite_VoceDPrima_RigaSenzaPeriodoRifiutata()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    With oCle.oCldBoll
      .Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 91811")
      .Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 91812")
      .Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_accperi) VALUES ('DEMO', 91812, 'G', 'Ricavi a competenza', 'S')")
      .Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_descove, tb_concove) VALUES ('DEMO', 91811, 'Ricavi', 91812)")
      .Execute("UPDATE movpar SET mm_codvpar = CASE mm_riga WHEN 1 THEN 'D' ELSE 'CONS' END, mm_controp = 91811, mm_datini = '2091-03-10', mm_datfin = '2091-03-10'" & Chiave.Replace("tm_", "mm_"))
    End With
    Try
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "1", 2091, "T", 1, ds))
      Assert.False(oCle.TestPreSalva_CheckContropartite())
      Assert.Contains(lstMsg, Function(s) s.Contains("CONS") AndAlso s.Contains("competenza economica"))
    Finally
      oCle.oCldBoll.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 91811")
      oCle.oCldBoll.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 91812")
      Pulisci(oCle)
    End Try
  End Sub

  ''' <summary>Opening a numbered document reads the document options: the re-proposed date and the first note each land in their own flag.</summary>
  <Fact>
  Public Sub ApriDoc_OpzioniDoc_RiproponiDataENote1Distinte()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    Try
      oCle.oCldBoll.SaveSettingBus("BSPABOLL", "OpzioniDoc", ".", "RiportaNote1CF", "0")
      oCle.oCldBoll.SaveSettingBus("BSPABOLL", "OpzioniDoc", ".", "RiproponiDataDoc", "1")
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "1", 2091, "T", 1, ds))
      Assert.True(oCle.bRiproponiDataDoc)
      Assert.False(oCle.bRiportaNote1CF)
    Finally
      oCle.oCldBoll.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSPABOLL' AND rp_liv2 = 'OpzioniDoc'", CLE__APP.DBTIPO.DBPRC)
      oCle.oCldBoll.Execute("DELETE FROM regdir WHERE rd_liv1 = 'BSPABOLL'", CLE__APP.DBTIPO.DBAZI)
      Pulisci(oCle)
    End Try
  End Sub

  ''' <summary>
  ''' The document total corrected (RettificaTotdoc) on an invoice of 122 (a line of 100 at 22% VAT) with a second line
  ''' given away at a 100% discount: the correction lowers the first line's price, the free line keeps its own.
  ''' </summary>
  <Fact>
  Public Sub RettificaTotdoc_RigaScontataAlCento()
    Dim oCle As CLEPABOLL = Entity()
    CreaFattura(oCle)
    With oCle.oCldBoll
      .ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, 9183)
      .ExecutePar("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, 9183, 22)
      .ExecutePar("UPDATE testpar SET tm_totdoc = @p0" & Chiave, CLE__APP.DBTIPO.DBAZI, 122)
      .ExecutePar("UPDATE movpar SET mm_codiva = @p0, mm_controp = @p1, mm_stasino = @p2, mm_quant = @p3, mm_prezzo = @p4, mm_scont1 = @p5, mm_scont2 = @p5, mm_scont3 = @p5" & Chiave.Replace("tm_", "mm_"),
                  CLE__APP.DBTIPO.DBAZI, 9183, 1, "S", 1, 100, 0)
      .ExecutePar("UPDATE movpar SET mm_prezzo = @p0, mm_scont1 = @p1, mm_valore = @p2" & Chiave.Replace("tm_", "mm_") & " AND mm_riga = @p3", CLE__APP.DBTIPO.DBAZI, 50, 100, 0, 2)
    End With
    Try
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "1", 2091, "T", 1, ds))
      Assert.True(oCle.RettificaTotdoc(110D), String.Join(" | ", lstMsg))
      Assert.True(CLN__STD.NTSCDec(oCle.dttEC.Rows(0)!ec_prezzo) < 100D)
      Assert.Equal(50D, CLN__STD.NTSCDec(oCle.dttEC.Rows(1)!ec_prezzo))
    Finally
      oCle.oCldBoll.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, 9183)
      Pulisci(oCle)
    End Try
  End Sub
End Class
