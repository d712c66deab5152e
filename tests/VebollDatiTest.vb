Imports Xunit

''' <summary>
''' 141: what CLEVEBOLL asks of its data layer (CLDVEBOLL / CLD__BASE) on its jobs: the CONAI rows of a
''' document to a foreign destination, a document made at the point of sale opened with the retail
''' module on, and the default of the VAT-included price option by the company's VAT-included rows.
''' </summary>
Public Class VebollDatiTest
  Private Const Serie As String = "R"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95031001
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private bAnaditac As Boolean

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each strTab As String In {"testmag", "testmagc"}
      Sql("DELETE FROM " & strTab & " WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Next
    Sql("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_tipork = 'B' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'B' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('VEB310A', 'VEB310C')")
    Sql("DELETE FROM artpro WHERE codditt = 'DEMO' AND ap_codart IN ('VEB310A', 'VEB310C')")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9531")
    Sql("DELETE FROM tasks WHERE codditt = 'DEMO' AND tsk_commeca = 95301")
    Sql("DELETE FROM commess WHERE codditt = 'DEMO' AND co_comme = 95301")
    Sql("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'T' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'T' AND tb_numserie = @p0 AND tb_numcodl = @p1", Serie, Anno)
    Sql("DELETE FROM movcla WHERE codditt = 'DEMO' AND mc_inanno = @p0 AND mc_inserie = @p1", Anno, Serie)
    Sql("DELETE FROM acconti WHERE codditt = 'DEMO' AND ac_conto = @p0", Cliente)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'")
    bAnaditac = False
  End Sub

  ''' <summary>The documents entity as the program makes it (as VebollTest), with a customer managed for CONAI and two articles.</summary>
  Private Sub Prepara()
    oCle = Entita()
    Pulisci()
    ' The company's document settings (anaditac), which the document type's options are read with.
    bAnaditac = oCle.oCldBoll.OpenRecordset("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0
    If bAnaditac Then Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9531, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_gescon) VALUES ('DEMO', @p0, 'C', 'Cliente CONAI', 'S')", Cliente)
    Sql("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest, dd_stato) VALUES ('DEMO', @p0, 1, 'Deposito Lione', 'F'), ('DEMO', @p0, 2, 'Deposito Torino', 'I')", Cliente)
    For Each strArt As String In {"VEB310A", "VEB310C"}
      Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES ('DEMO', @p0, @p0, 'PZ', 9531, 'N', 95000002)", strArt)
    Next
  End Sub

  Private Function Entita() As CLEVEBOLL
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    Dim oEntBoll As CLEVEBOLL = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oEntBoll.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                       lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                       If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "NO"
                                     End Sub
    Assert.True(oEntBoll.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oEntBoll.strDittaCorrente = oApp.Ditta
    Assert.True(oEntBoll.InitExt(), String.Join(" | ", lstMsg))
    Return oEntBoll
  End Function

  ''' <summary>A new DDT for the customer (as the screen makes it), one row of article VEB310A, saved by the data layer.</summary>
  Private Function DdtSalvato() As Integer
    Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
    oCle.dttET.Rows(0)!et_conto = Cliente
    Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0), String.Join(" | ", lstMsg))
    oCle.dttEC.Rows(0)!ec_codart = "VEB310A"
    oCle.dttEC.Rows(0)!ec_quant = 1
    Assert.True(oCle.RecordSalva(0, False, Nothing), String.Join(" | ", lstMsg))
    Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False), String.Join(" | ", lstMsg))
    Return lNum
  End Function

  ''' <summary>
  ''' The CONAI rows of a DDT (ScriviRigheDaConai) with the option that exempts destinations abroad
  ''' (NoConaiSuDestDiv1Estere): to a destination in another country than the company's, 100 packaging
  ''' units exempt at 20% are charged for 80 and the other 20 go on a row at no price; to a destination
  ''' in the company's country all 100 are charged.
  ''' </summary>
  <Fact>
  Public Sub ConaiDestinazioneEstera()
    Prepara()
    Dim strStato As String = CLN__STD.NTSCStr(oCle.oCldBoll.OpenRecordset("SELECT tb_azstato FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)!tb_azstato)
    Sql("UPDATE tabanaz SET tb_azstato = 'I' WHERE codditt = 'DEMO'")
    Try
      For Each nDest As Integer In {1, 2}
        Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
        Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_coddest = nDest
        oCle.nNoConaiSuDestDiv1Estere = -1
        Dim dtrC As DataRow = oCle.dttMOVCONA.NewRow
        dtrC!codditt = "DEMO"
        dtrC!mma_codart = "VEB310C"
        dtrC!mma_quant = 100
        dtrC!mma_prezzo = 0.5D
        dtrC!mma_prezval = 0
        dtrC!mma_perescon = 20
        oCle.dttMOVCONA.Rows.Add(dtrC)
        Assert.True(oCle.ScriviRigheDaConai(True), String.Join(" | ", lstMsg))
        Dim aRighe() As DataRow = oCle.dttEC.Select("ec_codart = 'VEB310C'", "ec_prezzo DESC")
        If nDest = 1 Then
          Assert.Equal(2, aRighe.Length)
          Assert.Equal(80D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
          Assert.Equal(0.5D, CLN__STD.NTSCDec(aRighe(0)!ec_prezzo))
          Assert.Equal(20D, CLN__STD.NTSCDec(aRighe(1)!ec_quant))
          Assert.Equal(0D, CLN__STD.NTSCDec(aRighe(1)!ec_prezzo))
        Else
          Assert.Single(aRighe)
          Assert.Equal(100D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
        End If
      Next
    Finally
      Sql("UPDATE tabanaz SET tb_azstato = @p0 WHERE codditt = 'DEMO'", strStato)
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The check of a DDT's CONAI detail against its rows before the save (TestPreSalvaTestmag_CheckConai), CONAI
  ''' managed: the rows written from the detail (ScriviRigheDaConai), 100 packaging units at 0.50, pass it.
  ''' </summary>
  <Fact>
  Public Sub ConaiRigheDalDettaglio_ControlloPassa()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("B", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      oCle.dttET.Rows(0)!et_conto = Cliente
      Dim dtrC As DataRow = oCle.dttMOVCONA.NewRow
      dtrC!codditt = "DEMO"
      dtrC!mma_codart = "VEB310C"
      dtrC!xx_unmis = "PZ"
      dtrC!mma_quant = 100
      dtrC!mma_prezzo = 0.5D
      dtrC!mma_prezval = 0
      dtrC!mma_perescon = 0
      oCle.dttMOVCONA.Rows.Add(dtrC)
      Assert.True(oCle.ScriviRigheDaConai(True), String.Join(" | ", lstMsg))
      oCle.bConai = True
      Assert.True(oCle.TestPreSalvaTestmag_CheckConai(), String.Join(" | ", lstMsg))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A DDT made at a point of sale (tm_codcpos) opened with the retail module on: the entity says it
  ''' was made by the point-of-sale program and keeps it locked (bDocRetail); an ordinary DDT opens as usual.
  ''' </summary>
  <Fact>
  Public Sub DocumentoRetailBloccato()
    Prepara()
    Try
      Dim lNum As Integer = DdtSalvato()
      Dim lNumPos As Integer = DdtSalvato()
      Sql("UPDATE testmag SET tm_codcpos = 3 WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = @p2", Anno, Serie, lNumPos)
      oCle.bModGPV = True
      For Each nNum As Integer In {lNumPos, lNum}
        lstMsg.Clear()
        Dim ds As New DataSet
        Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, nNum, ds), String.Join(" | ", lstMsg))
        Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
        Assert.Equal(nNum = lNumPos, oCle.bDocRetail)
        Assert.Equal(nNum = lNumPos, lstMsg.Exists(Function(m) m.Contains("'Gestione Punto Vendita'")))
      Next
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The option that recomputes the VAT-included price of a row when its VAT code changes
  ''' (ScorporoRicalcolaPrezzoIvaCambioCodIva), not set, as a new DDT reads it: on for a company with no
  ''' rows of documents kept VAT included, off (as before it existed) once the company holds one.
  ''' </summary>
  <Fact>
  Public Sub ScorporoRicalcoloPerDefault()
    Prepara()
    Try
      Dim lNum As Integer = DdtSalvato()
      Assert.True(oCle.bScorporoRicalcolaPrezzoIvaCambioCodIva)
      Sql("UPDATE testmag SET tm_scorpo = 'S' WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = @p2", Anno, Serie, lNum)
      ' A new entity (the options are read once per document type).
      Dim oCle2 As CLEVEBOLL = Entita()
      Assert.True(oCle2.NuovoDocumento("DEMO", "B", Anno, Serie, lNum + 1, ""), String.Join(" | ", lstMsg))
      Assert.False(oCle2.bScorporoRicalcolaPrezzoIvaCambioCodIva)
    Finally
      Pulisci()
    End Try
  End Sub
  ''' <summary>
  ''' A production load's rows taken from orders linked to a project task (ImportaOrdini's step for the
  ''' tasks): a row on a task of the same Dare/Avere kind as its causal, not a group task, with budget
  ''' left keeps its task (its cost handling beside it); a row on a task of the other kind, or on a
  ''' cancelled task of a type the document doesn't take by itself (IdTaskOk), loses it, with the
  ''' code's messages.
  ''' </summary>
  <Fact>
  Public Sub CaricoProduzioneTaskDiProgetto()
    Prepara()
    Sql("INSERT INTO commess (codditt, co_comme, co_descr1) VALUES ('DEMO', 95301, 'Commessa dei task')")
    Sql("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask, tsk_gestcost, tsk_prevgrup, tsk_basecost, tsk_baseqta)" &
        " VALUES ('DEMO', 95301, 1, 0, 'Montaggio', 'D', '1', '2', 'N', 100, 10), ('DEMO', 95301, 2, 0, 'Collaudo', 'A', '1', '2', 'N', 100, 10)," &
        " ('DEMO', 95301, 3, 0, 'Trasporto', 'D', '2', '2', 'N', 100, 10)")
    Sql("UPDATE tasks SET tsk_annullato = 'S' WHERE codditt = 'DEMO' AND tsk_commeca = 95301 AND tsk_taskid = 3")
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      For nTask As Integer = 1 To 3
        Assert.True(oCle.AggiungiRigaCorpo(False, "VEB310A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
        With oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
          !ec_quant = 1
          !ec_commeca = 95301
          !ec_pmtaskid = nTask
          !xxo_testci = "D"
        End With
      Next
      lstMsg.Clear()
      Assert.True(oCle.ImportaOrdini_SistemaProjectManagement(0, 0), String.Join(" | ", lstMsg))
      Dim aRighe() As DataRow = oCle.dttEC.Select("", "ec_riga")
      Assert.Equal(1, CLN__STD.NTSCInt(aRighe(0)!ec_pmtaskid))
      Assert.Equal("2", CLN__STD.NTSCStr(aRighe(0)!xxo_gestcost))
      Assert.Equal(0, CLN__STD.NTSCInt(aRighe(1)!ec_pmtaskid))
      Assert.Contains(lstMsg, Function(m) m.Contains("Task 2 ha un segno Dare/avere di C.A. non compatibile"))
      Assert.Equal(0, CLN__STD.NTSCInt(aRighe(2)!ec_pmtaskid))
      Assert.Contains(lstMsg, Function(m) m.Contains("Task 3 non compatibile con il tipo di registrazioni correnti"))
      Assert.Equal(2, lstMsg.FindAll(Function(m) m.Contains("si perderà il riferimento al Task")).Count)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The check before a changed load line (CheckScaricoMovcla): a line that a second document already
  ''' discharges is reported with that document, also when the line's own discharge comes first.
  ''' </summary>
  <Fact>
  Public Sub ScaricoInSecondoDocumento()
    Prepara()
    Try
      Sql("INSERT INTO movcla (codditt, mc_intipo, mc_inanno, mc_inserie, mc_innum, mc_inriga, mc_outipo, mc_ouanno, mc_ouserie, mc_ounum, mc_ouriga, mc_inquant, mc_carscar)" &
          " VALUES ('DEMO', 'T', @p0, @p1, 95311, 1, 'T', @p0, @p1, 95311, 1, 5, 1), ('DEMO', 'T', @p0, @p1, 95311, 1, 'B', @p0, @p1, 95312, 3, 2, -1)", Anno, Serie)
      Dim dtt As New DataTable
      Assert.True(oCle.oCldBoll.CheckScaricoMovcla("DEMO", "T", Anno, Serie, 95311, 1, dtt))
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(95312, CLN__STD.NTSCInt(dtt.Rows(0)!mc_ounum))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>The check of a row's existence (EsisteMovmagRiga) finds the row of a picking note ("W"), which is kept in movprb.</summary>
  <Fact>
  Public Sub EsisteRigaNotaPrelievo()
    Prepara()
    Try
      Sql("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant) VALUES ('DEMO', 'W', @p0, @p1, 95313, 1, 'VEB310A', 2)", Anno, Serie)
      Assert.True(oCle.oCldBoll.EsisteMovmagRiga("DEMO", "W", Anno, Serie, 95313, 1))
    Finally
      Sql("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = @p0 AND mm_serie = @p1 AND mm_numdoc = 95313", Anno, Serie)
      Pulisci()
    End Try
  End Sub

  ''' <summary>A DDT whose type (tm_tipobf) is no longer in its table opens all the same.</summary>
  <Fact>
  Public Sub DocumentoTipoBfMancante()
    Prepara()
    Try
      Dim lNum As Integer = DdtSalvato()
      Sql("UPDATE testmag SET tm_tipobf = 9531 WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = @p0 AND tm_serie = @p1 AND tm_numdoc = @p2", Anno, Serie, lNum)
      lstMsg.Clear()
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.Equal(lNum, CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)!et_numdoc))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The budget check of a row on a project task (CheckCongruenzaDati, bPMControllaBaseCostMG), for a new
  ''' row: one of value 80 on a task with 100 of cost still at disposal is taken; one of 120 is refused.
  ''' </summary>
  <Fact>
  Public Sub TaskDiProgetto_CostoEntroIlBudget()
    Prepara()
    Try
      oCle.bPMControllaBaseCostMG = True
      oCle.strFSalcon = "C"
      oCle.strFPrevgrup = "N"
      oCle.strFGestcost = "2"
      oCle.dBasecost = 100
      oCle.dFCostorim = 20
      oCle.dFQtarim = 0
      oCle.dFValdisda = 0
      oCle.dFCostores = 100
      Assert.True(oCle.CheckCongruenzaDati(95301, 1, 80), String.Join(" | ", lstMsg))
      Assert.False(oCle.CheckCongruenzaDati(95301, 1, 120))
      Assert.Contains(lstMsg, Function(m) m.Contains("superamento costo a budget"))
    Finally
      Pulisci()
    End Try
  End Sub
  ''' <summary>
  ''' The save's check of a production load's worked quantities (TestPreSalvaTestmag_CheckSequenzaQtaLavorate): the
  ''' first row, with no processing rows, doesn't end the check; the second, whose processing executed 6 of the 10
  ''' loaded, is refused.
  ''' </summary>
  <Fact>
  Public Sub CaricoProduzione_QtaLavorataDellaSecondaRigaControllata()
    Prepara()
    Try
      Dim lNum As Integer = oCle.LegNuma("T", Serie, Anno)
      Assert.True(oCle.NuovoDocumento("DEMO", "T", Anno, Serie, lNum, ""), String.Join(" | ", lstMsg))
      For i As Integer = 1 To 2
        Assert.True(oCle.AggiungiRigaCorpo(False, "VEB310A", 0, 0, 0, 0), String.Join(" | ", lstMsg))
        oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)!ec_quant = 10
      Next
      oCle.dttLAVCENT = oCle.oCldBoll.OpenRecordset("SELECT * FROM lavcent WHERE 1 = 0")
      Dim dtrL As DataRow = oCle.dttLAVCENT.NewRow
      dtrL!codditt = "DEMO"
      dtrL!lce_tipork = "T"
      dtrL!lce_anno = Anno
      dtrL!lce_serie = Serie
      dtrL!lce_numdoc = lNum
      dtrL!lce_riga = oCle.dttEC.Rows(1)!ec_riga
      dtrL!lce_rigaa = 1
      dtrL!lce_ornum = 0
      dtrL!lce_qtaes = 6
      dtrL!lce_qtascart = 0
      oCle.dttLAVCENT.Rows.Add(dtrL)
      lstMsg.Clear()
      Assert.False(oCle.TestPreSalvaTestmag_CheckSequenzaQtaLavorate())
      Assert.Contains(lstMsg, Function(m) m.Contains("effettivamente caricata in magazzino"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' A saved DDT's down payments changed as FRMVEBOLL's Acconti hands them back (FRMMGGACC on its copy of the rows): the
  ''' stored one removed and a new one typed (ac_progr -1). Saved, the DDT holds the new one only.
  ''' </summary>
  <Fact>
  Public Sub Acconti_SostituitiDaUnoNuovo()
    Prepara()
    Try
      Dim lNum As Integer = DdtSalvato()
      Sql("INSERT INTO acconti (codditt, ac_conto, ac_datacc, ac_impacc1, ac_codciva1, ac_impacc2, ac_codciva2, ac_descrizione, ac_note, ac_codvalu, ac_cambio, ac_tdtipork," &
          " ac_tdanno, ac_tdserie, ac_tdnumord, ac_tmtipork, ac_tmanno, ac_tmserie, ac_tmnumdoc, ac_tmtiporkfatt, ac_tmannofatt, ac_tmseriefatt, ac_tmnumdocfatt, ac_numreg)" &
          " VALUES ('DEMO', @p0, @p1, 50, 9531, 0, 0, 'Acconto vecchio', ' ', 0, 0, ' ', 0, ' ', 0, 'B', @p2, @p3, @p4, ' ', 0, ' ', 0, 0)", Cliente, New Date(Anno, 2, 1), Anno, Serie, lNum)
      Dim ds As New DataSet
      Assert.True(oCle.ApriDoc("DEMO", False, "B", Anno, Serie, lNum, ds), String.Join(" | ", lstMsg))
      Assert.True(oCle.ApriDocumento(ds), String.Join(" | ", lstMsg))
      oCle.bNew = False
      Dim dtt As DataTable = oCle.dsShared.Tables("ACCONTI")
      Assert.Equal(1, dtt.Rows.Count)
      ' The dialog's copy: the stored row removed, a new one typed (cmdElimina, cmdAggiungi).
      Dim dttDialogo As DataTable = dtt.Copy
      dttDialogo.Rows.RemoveAt(0)
      Dim dtrNuovo As DataRow = dttDialogo.NewRow
      For Each dc As DataColumn In dttDialogo.Columns
        If dc.DataType Is GetType(String) Then dtrNuovo(dc) = " " Else If dc.DataType IsNot GetType(Date) Then dtrNuovo(dc) = 0
      Next
      dtrNuovo!codditt = "DEMO"
      dtrNuovo!ac_progr = -1
      dtrNuovo!ac_conto = Cliente
      dtrNuovo!ac_tmtipork = "B"
      dtrNuovo!ac_tmanno = Anno
      dtrNuovo!ac_tmserie = Serie
      dtrNuovo!ac_tmnumdoc = lNum
      dtrNuovo!ac_datacc = New Date(Anno, 3, 1)
      dtrNuovo!ac_descrizione = "Acconto nuovo"
      dtrNuovo!ac_impacc1 = 30
      dtrNuovo!ac_codciva1 = 9531
      dttDialogo.Rows.Add(dtrNuovo)
      dttDialogo.AcceptChanges()
      ' cmdAcconti puts the dialog's rows in place of the document's.
      dtt.Clear()
      For Each dtr As DataRow In dttDialogo.Rows
        dtt.ImportRow(dtr)
      Next
      oCle.dsShared.AcceptChanges()
      Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "U", False, False, False), String.Join(" | ", lstMsg))
      dtt = oCle.oCldBoll.OpenRecordsetPar("SELECT ac_descrizione, ac_impacc1 FROM acconti WHERE codditt = 'DEMO' AND ac_tmtipork = 'B' AND ac_tmanno = @p0 AND ac_tmserie = @p1 AND ac_tmnumdoc = @p2",
                                           CLE__APP.DBTIPO.DBAZI, Anno, Serie, lNum)
      Assert.Single(dtt.Rows)
      Assert.Equal("Acconto nuovo", CLN__STD.NTSCStr(dtt.Rows(0)!ac_descrizione))
      Assert.Equal(30D, CLN__STD.NTSCDec(dtt.Rows(0)!ac_impacc1))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
