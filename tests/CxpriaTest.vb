Imports Xunit

''' <summary>186: the analytic journal in double entry (CLECXPRIA on CLE__BASN and CLDCXPRIA, part 316).</summary>
Public Class CxpriaTest
  Private lstMsg As New List(Of String)
  Private oCle As CLECXPRIA
  Private lstUndo As New List(Of Action)

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldPria.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>Adds a row unless one matches strWhere; what it adds goes again at the end.</summary>
  Private Sub Riga(ByVal strTabella As String, ByVal strWhere As String, ByVal strInsert As String)
    If oCle.oCldPria.OpenRecordset("SELECT * FROM " & strTabella & " WHERE " & strWhere).Rows.Count > 0 Then Exit Sub
    Sql("INSERT INTO " & strTabella & " " & strInsert)
    lstUndo.Add(Sub() Sql("DELETE FROM " & strTabella & " WHERE " & strWhere))
  End Sub

  ''' <summary>The entity as the program drives it: Init, the company's data and its fiscal year 2024 (rows the test makes).</summary>
  Private Function Entity() As CLECXPRIA
    oCle = New CLECXPRIA
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim oPcca As Object = oCle.oCldPria.OpenRecordset("SELECT tb_azcodpcca FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)(0)
    Sql("UPDATE tabanaz SET tb_azcodpcca = 'T186' WHERE codditt = 'DEMO'")
    lstUndo.Add(Sub() Sql("UPDATE tabanaz SET tb_azcodpcca = @p0 WHERE codditt = 'DEMO'", oPcca))
    ' The entries' counter (PX) goes back as it was.
    Dim dttPx As DataTable = oCle.oCldPria.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PX' AND tb_numserie = ' ' AND tb_numcodl = 0")
    If dttPx.Rows.Count = 0 Then
      lstUndo.Add(Sub() Sql("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PX' AND tb_numserie = ' ' AND tb_numcodl = 0"))
    Else
      Dim nPx As Integer = CLN__STD.NTSCInt(dttPx.Rows(0)(0))
      lstUndo.Add(Sub() Sql("UPDATE tabnuma SET tb_numprog = @p0 WHERE codditt = 'DEMO' AND tb_numtipo = 'PX' AND tb_numserie = ' ' AND tb_numcodl = 0", nPx))
    End If
    Riga("tabpeca", "tb_codpeca = 1", "(tb_codpeca) VALUES (1)")
    Riga("tabpecx", "codditt = 'DEMO'", "(codditt, tb_dcontocoll, tb_acontocoll) VALUES ('DEMO', 91861, 91862)")
    Riga("tabesco", "codditt = 'DEMO' AND tb_codesco = 2024", "(codditt, tb_codesco, tb_dtineser, tb_dtfieser, tb_gestcadp) VALUES ('DEMO', 2024, '2024-01-01', '2024-12-31', 'S')")
    Riga("tabcaca", "codditt = 'DEMO' AND tb_codcaca = 9186", "(codditt, tb_codcaca, tb_descaca, tb_pdoppia, tb_codpcca, tb_dval, tb_aval) VALUES ('DEMO', 9186, 'Giroconto prova', 'E', 'T186', 'S', 'S')")
    Riga("anagca", "codditt = 'DEMO' AND ac_conto = 91861", "(codditt, ac_conto, ac_descr1, ac_accperi) VALUES ('DEMO', 91861, 'Costi prova', 'N')")
    Riga("anagca", "codditt = 'DEMO' AND ac_conto = 91862", "(codditt, ac_conto, ac_descr1, ac_accperi) VALUES ('DEMO', 91862, 'Ricavi prova', 'N')")
    ' The company splits costs and revenues by month (the check applies when it has its accounting data).
    Dim dttGpr As DataTable = oCle.oCldPria.OpenRecordset("SELECT ac_gprincomp FROM anaditac WHERE codditt = 'DEMO'")
    If dttGpr.Rows.Count > 0 Then
      Sql("UPDATE anaditac SET ac_gprincomp = 'S' WHERE codditt = 'DEMO'")
      Dim oGpr As Object = dttGpr.Rows(0)(0)
      lstUndo.Add(Sub() Sql("UPDATE anaditac SET ac_gprincomp = @p0 WHERE codditt = 'DEMO'", oGpr))
    End If
    Assert.True(oCle.LeggiDatiDitta(Ditta, New DataTable, New DataTable), String.Join(" | ", lstMsg))
    oCle.oCldPria.ValCodiceDb("2024", Ditta, "TABESCO", "N", "", oCle.dttTabesco)
    Return oCle
  End Function

  Private Sub Pulisci()
    Sql("DELETE FROM priana2 WHERE pa2_codcaca = 9186")
    For i As Integer = lstUndo.Count - 1 To 0 Step -1
      lstUndo(i)()
    Next
  End Sub

  ''' <summary>Actual and remaining quantity and cost of task 91861/1.</summary>
  Private Function Task() As String
    Dim dtr As DataRow = oCle.oCldPria.OpenRecordset("SELECT tsk_actqta, tsk_remqta, tsk_actcost, tsk_remcost FROM tasks WHERE codditt = 'DEMO' AND tsk_commeca = 91861 AND tsk_taskid = 1").Rows(0)
    Return String.Join(" ", dtr.ItemArray.Select(Function(o) CLN__STD.NTSCDec(o).ToString("0")))
  End Function

  <Fact>
  Public Sub Salva_NuovaRegistrazioneScriveDareEAvere()
    Try
      Entity()
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      Dim dtt As DataTable = ds.Tables("PRIANA2")
      ' The form gives new rows the date it shows.
      oCle.strDatregNewRow = New Date(2024, 6, 15).ToShortDateString
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!pa2_datreg = New Date(2024, 6, 15)
      dtr!pa2_codcaca = 9186
      dtr!pa2_conto = 91861
      dtr!xx2_conto = 91862
      dtr!pa2_importoda = 120D
      dtr!xx2_importoda = 120D
      Assert.True(oCle.Salva(False), String.Join(" | ", lstMsg))
      Dim dttDb As DataTable = oCle.oCldPria.OpenRecordset("SELECT pa2_rigarg, pa2_conto, pa2_importoda, pa2_progr FROM priana2 WHERE pa2_codcaca = 9186 ORDER BY pa2_rigarg")
      Assert.Equal(2, dttDb.Rows.Count)
      Assert.Equal(91861, CLN__STD.NTSCInt(dttDb.Rows(0)!pa2_conto))
      Assert.Equal(91862, CLN__STD.NTSCInt(dttDb.Rows(1)!pa2_conto))
      Assert.Equal(120D, CLN__STD.NTSCDec(dttDb.Rows(1)!pa2_importoda))
      Assert.Equal(CLN__STD.NTSCInt(dttDb.Rows(0)!pa2_progr), CLN__STD.NTSCInt(dttDb.Rows(1)!pa2_progr))
      ' Read again, the two sides are one row.
      ds = New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      Assert.Equal(1, ds.Tables("PRIANA2").Rows.Count)
      Assert.Equal(91862, CLN__STD.NTSCInt(ds.Tables("PRIANA2").Rows(0)!xx2_conto))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' With project management (bModPM): a saved entry changed and saved again keeps its two rows with the new amount,
  ''' and the executions of the work table go to proeseb with the task's figures; deleted, both rows go and the task's
  ''' figures are as before.
  ''' </summary>
  <Fact>
  Public Sub Salva_ModificaPoiCancellaRegistrazione()
    Try
      Entity()
      oCle.bModPM = True
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      oCle.strDatregNewRow = New Date(2024, 6, 15).ToShortDateString
      Dim dtr As DataRow = ds.Tables("PRIANA2").NewRow
      ds.Tables("PRIANA2").Rows.Add(dtr)
      dtr!pa2_datreg = New Date(2024, 6, 15)
      dtr!pa2_codcaca = 9186
      dtr!pa2_conto = 91861
      dtr!xx2_conto = 91862
      dtr!pa2_importoda = 120D
      dtr!xx2_importoda = 120D
      Assert.True(oCle.Salva(False), String.Join(" | ", lstMsg))
      ds = New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      dtr = ds.Tables("PRIANA2").Rows(0)
      Sql("INSERT INTO commess (codditt, co_comme) VALUES (@p0, 91861)", Ditta)
      lstUndo.Add(Sub() Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme = 91861", Ditta))
      Sql("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_darave, tsk_tipotask, tsk_gestcost, tsk_baseqta, tsk_basecost, tsk_actqta, tsk_remqta, tsk_actcost, tsk_remcost)" &
          " VALUES (@p0, 91861, 1, 'D', 'A', '2', 5, 100, 0, 5, 0, 100)", Ditta)
      lstUndo.Add(Sub() Sql("DELETE FROM tasks WHERE codditt = 'DEMO' AND tsk_commeca = 91861"))
      ' The row's job and task as the grid sets them: the task loads its executions into the work table
      ' (Caricattproesebappo, none yet), and Salva adds the row's own there.
      dtr!pa2_commeca = 91861
      dtr!pa2_idwbs = 1
      lstUndo.Add(Sub() Sql("DELETE FROM proeseb WHERE codditt = 'DEMO' AND pes_commeca = 91861"))
      lstUndo.Add(Sub() Sql("DELETE FROM ttproesec WHERE codditt = 'DEMO' AND pes_commeca = 91861"))
      dtr!pa2_importoda = 80D
      dtr!xx2_importoda = 80D
      Assert.True(oCle.Salva(False), String.Join(" | ", lstMsg))
      Assert.Equal("0 5 80 20", Task())
      Dim dttDb As DataTable = oCle.oCldPria.OpenRecordsetPar("SELECT pa2_importoda FROM priana2 WHERE codditt = @p0 AND pa2_codcaca = 9186", CLE__APP.DBTIPO.DBAZI, Ditta)
      Assert.Equal(2, dttDb.Rows.Count)
      Assert.All(dttDb.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(80D, CLN__STD.NTSCDec(r!pa2_importoda)))
      ds = New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      ds.Tables("PRIANA2").Rows(0).Delete()
      Assert.True(oCle.Salva(True), String.Join(" | ", lstMsg))
      Assert.Equal("0 5 0 100", Task())
      Assert.Equal(0, oCle.oCldPria.OpenRecordsetPar("SELECT pa2_progr FROM priana2 WHERE codditt = @p0 AND pa2_codcaca = 9186", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count)
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub Salva_RifiutaRegistrazioneSenzaContoAvere()
    Try
      Entity()
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      oCle.strDatregNewRow = New Date(2024, 6, 15).ToShortDateString
      Dim dtt As DataTable = ds.Tables("PRIANA2")
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!pa2_datreg = New Date(2024, 6, 15)
      dtr!pa2_codcaca = 9186
      dtr!pa2_conto = 91861
      dtr!pa2_importoda = 50D
      Assert.False(oCle.Salva(False))
      Assert.Contains(lstMsg, Function(s) s.Contains("Conto AVERE obbligatorio"))
      Assert.Equal(0, oCle.oCldPria.OpenRecordset("SELECT pa2_progr FROM priana2 WHERE pa2_codcaca = 9186").Rows.Count)
      ' A reason that doesn't post both sides is refused.
      lstMsg.Clear()
      Sql("UPDATE tabcaca SET tb_pdoppia = 'D' WHERE codditt = 'DEMO' AND tb_codcaca = 9186")
      Dim strDes As String = ""
      Assert.False(oCle.CheckCausale(9186, strDes))
      Assert.Contains(lstMsg, Function(s) s.Contains("sia il DARE che l'AVERE"))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>An article typed on the debit side goes to the credit side only while that side has none.</summary>
  <Fact>
  Public Sub BeforeColUpdate_ArticoloDare_LasciaLArticoloAvere()
    Try
      Entity()
      Riga("artico", "codditt = 'DEMO' AND ar_codart = 'Z186D'", "(codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'Z186D', 'Dare 186', 'PZ')")
      Riga("artico", "codditt = 'DEMO' AND ar_codart = 'Z186A'", "(codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'Z186A', 'Avere 186', 'PZ')")
      Sql("UPDATE tabcaca SET tb_acodart = 'S' WHERE codditt = 'DEMO' AND tb_codcaca = 9186")
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      oCle.strDatregNewRow = New Date(2024, 6, 15).ToShortDateString
      Dim dtr As DataRow = ds.Tables("PRIANA2").NewRow
      ds.Tables("PRIANA2").Rows.Add(dtr)
      dtr!pa2_datreg = New Date(2024, 6, 15)
      dtr!pa2_codcaca = 9186
      dtr!pa2_conto = 91861
      dtr!xx2_conto = 91862
      dtr!xx2_codart = "Z186A"
      dtr!pa2_codart = "Z186D"
      Assert.Equal("Z186D", CLN__STD.NTSCStr(dtr!pa2_codart))
      Assert.Equal("Z186A", CLN__STD.NTSCStr(dtr!xx2_codart))
      Assert.Empty(lstMsg)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' Called from the general ledger (PRIN), a new row proposes the ledger amount less what the other rows hold; a row deleted
  ''' there holds nothing any more.
  ''' </summary>
  <Fact>
  Public Sub OnAddNewRow_DaPrimaNota_RigaCancellataNonConta()
    Try
      Entity()
      Dim ds As New DataSet
      Assert.True(oCle.Apri(Ditta, "pa2_codcaca = 9186", ds))
      ' As the ledger's entry hands them over.
      oCle.strChiamante = "PRIN"
      oCle.dImportoCG = 100D
      oCle.strDatiniCG = New Date(2024, 6, 15).ToShortDateString
      oCle.strDatfinCG = oCle.strDatiniCG
      oCle.strDatregNewRow = oCle.strDatiniCG
      Dim dtt As DataTable = ds.Tables("PRIANA2")
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!pa2_codcaca = 9186
      Assert.Equal(100D, CLN__STD.NTSCDec(dtr!pa2_importoda))
      dtt.AcceptChanges()
      dtr.Delete()
      dtr = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr!pa2_codcaca = 9186
      Assert.Empty(lstMsg)
      Assert.Equal(100D, CLN__STD.NTSCDec(dtr!pa2_importoda))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
