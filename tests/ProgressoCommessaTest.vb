Imports Xunit

''' <summary>
''' 013/197: what a journal entry draws on a job's task (proeseb, CLD__BASE.AggProeseb) and the
''' task residual that the entry's analytic rows show (CLDCGDIST.CaricaReg_Carica_Ttproesec).
''' </summary>
Public Class ProgressoCommessaTest
  Private Const Commessa As Integer = 9013
  Private Const Task As Integer = 1

  Private Function Righe(ParamArray aRighe As Object()()) As DataTable
    Dim dtt As New DataTable("PRIANA")
    For Each strCol As String In New String() {"pa_commeca", "pa_pmtaskid", "pa_progr", "pa_pmqtadis", "pa_pmvaldis"}
      dtt.Columns.Add(strCol, GetType(Decimal))
    Next
    dtt.Columns.Add("pa_darave", GetType(String))
    For Each strCol As String In New String() {"xx_pmqtares", "xx_pmvalres", "xx_pmqtarim", "xx_pmvalrim", "xx_pmqtadisda", "xx_pmvaldisda"}
      dtt.Columns.Add(strCol, GetType(Decimal))
    Next
    dtt.Columns.Add("xx_gestcost", GetType(String))
    dtt.Columns.Add("xx_prevgrup", GetType(String))
    For Each r() As Object In aRighe
      dtt.Rows.Add(Commessa, Task, r(0), r(2), r(3), r(1))
    Next
    Return dtt
  End Function

  Private Function Task1(ByVal oCld As CLD__BASE) As DataRow
    Return oCld.OpenRecordsetPar("SELECT tsk_actqta, tsk_remqta, tsk_actcost, tsk_remcost FROM tasks WHERE codditt = 'DEMO' AND tsk_commeca = @p0", CLE__APP.DBTIPO.DBAZI, Commessa).Rows(0)
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM proeseb WHERE codditt = 'DEMO' AND pes_commeca = @p0", CLE__APP.DBTIPO.DBAZI, Commessa)
    oCld.ExecutePar("DELETE FROM tasks WHERE codditt = 'DEMO' AND tsk_commeca = @p0", CLE__APP.DBTIPO.DBAZI, Commessa)
  End Sub

  <Fact>
  Public Sub AggProeseb_ERiganalitica_ResiduoDelTask()
    Dim oCld As New CLDCGDIST
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_darave, tsk_tipotask, tsk_gestcost, tsk_rilasciato," &
                 " tsk_basecost, tsk_baseqta, tsk_actqta, tsk_actcost, tsk_remqta, tsk_remcost)" &
                 " VALUES ('DEMO', @p0, @p1, 'T', '1', '2', 'S', 1000, 10, 0, 0, 10, 1000)", CLE__APP.DBTIPO.DBAZI, Commessa, Task)
    Try
      ' Two entries draw 4 and 3 of the 10 planned (400 and 300 of 1000).
      Assert.True(oCld.AggProeseb("BNCGDIST", Nothing, "DEMO", "10/01/2026", 9001, Righe(New Object() {90131, "D", 4, 400}), "N"))
      Dim dttB As DataTable = Righe(New Object() {90132, "D", 3, 300})
      Assert.True(oCld.AggProeseb("BNCGDIST", Nothing, "DEMO", "11/01/2026", 9002, dttB, "N"))
      Assert.Equal(7D, CLN__STD.NTSCDec(Task1(oCld)!tsk_actqta))
      Assert.Equal(3D, CLN__STD.NTSCDec(Task1(oCld)!tsk_remqta))
      Assert.Equal(300D, CLN__STD.NTSCDec(Task1(oCld)!tsk_remcost))

      ' Opening the second entry: its own row is left out of the residual (10 - 4) and taken
      ' from it for what remains (6 - 3).
      Dim ds As New DataSet
      ds.Tables.Add(dttB)
      Dim lInst1 As Integer = oCld.GetTblInstId("TTPROESEC")
      Dim lInst2 As Integer = oCld.GetTblInstId("TTTASKS")
      Assert.True(oCld.CaricaReg_Carica_Ttproesec(ds, "DEMO", "11/01/2026", 9002, lInst1, lInst2))
      Dim dtr As DataRow = dttB.Rows(0)
      Assert.Equal(6D, CLN__STD.NTSCDec(dtr!xx_pmqtares))
      Assert.Equal(600D, CLN__STD.NTSCDec(dtr!xx_pmvalres))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtr!xx_pmqtarim))
      Assert.Equal(300D, CLN__STD.NTSCDec(dtr!xx_pmvalrim))
      Assert.Equal("2", dtr!xx_gestcost.ToString)
      Assert.Equal("N", dtr!xx_prevgrup.ToString)
      oCld.ResetTblInstId("TTPROESEC", False, lInst1)
      oCld.ResetTblInstId("TTTASKS", False, lInst2)

      ' Changing the entry replaces what it drew: a Dare row of 5 and an Avere row of 1 draw 4.
      Assert.True(oCld.AggProeseb("BNCGDIST", Nothing, "DEMO", "11/01/2026", 9002,
                                  Righe(New Object() {90132, "D", 5, 500}, New Object() {90133, "A", 1, 100}), "U"))
      Assert.Equal(2D, CLN__STD.NTSCDec(Task1(oCld)!tsk_remqta))
      Assert.Equal(800D, CLN__STD.NTSCDec(Task1(oCld)!tsk_actcost))

      ' Deleting it gives back all it drew.
      Assert.True(oCld.AggProeseb("BNCGDIST", Nothing, "DEMO", "11/01/2026", 9002, dttB, "D"))
      Assert.Equal(6D, CLN__STD.NTSCDec(Task1(oCld)!tsk_remqta))
      Assert.Equal(400D, CLN__STD.NTSCDec(Task1(oCld)!tsk_actcost))
      Assert.Equal(1, oCld.OpenRecordsetPar("SELECT pes_esecid FROM proeseb WHERE codditt = 'DEMO' AND pes_commeca = @p0", CLE__APP.DBTIPO.DBAZI, Commessa).Rows.Count)
    Finally
      Pulisci(oCld)
    End Try
  End Sub
End Class
