Option Strict Off
Option Explicit On
Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the analytic journal in double entry (CLECXPRIA): table priana2, where each
''' entry pa2_progr is two rows, the Dare side (pa2_rigarg 1) and the Avere side (pa2_rigarg 2).
''' GetData reads both, with the descriptions and the flags of their codes (xx_ columns); the
''' entity joins the Avere row into the Dare row as xx2_/xxa_ columns, and SaveData splits them
''' back. With project management (PM) a side may draw on a task of a job (pa2_commeca,
''' pa2_idwbs = task id): its executions go through the work table ttproesec (instance of
''' GetData) and reach proeseb and the task's actual figures at SaveData.
''' </summary>
Public Class CLDCXPRIA
  Inherits CLD__BASE

  Private Const PROG As String = "BSCXPRIA"
  ''' <summary>The ttproesec instance that GetData handed to the entity (0 without PM).</summary>
  Private lInstEsec As Integer = 0

#Region " Tables of the company "
  ''' <summary>
  ''' TABANAZ and ANADITAC are read by the base (by company); the accounts here by
  ''' their number (ANAGCA ac_conto, ANAGRA an_conto) and the phases of an article (ARTFASI, the
  ''' article in strPar1) by af_fase; the others as the base reads them.
  ''' </summary>
  Public Overrides Function ValCodiceDb(ByVal strCodice As String, ByVal strDitta As String, ByVal strTabella As String, ByVal strTipo As String,
                                       Optional ByRef strDescr As String = "", Optional ByRef dttOut As DataTable = Nothing,
                                       Optional ByVal strPar1 As String = "", Optional ByVal strPar2 As String = "", Optional ByVal strPar3 As String = "",
                                       Optional ByVal dbConn As DbConnection = Nothing) As Boolean
    Dim strCampoDes As String = ""
    Select Case strTabella.ToUpper
      Case "ANAGCA"
        dttOut = OpenRecordsetPar("SELECT * FROM anagca WHERE codditt = @p0 AND ac_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strCodice))
        strCampoDes = "ac_descr1"
      Case "ANAGRA"
        dttOut = OpenRecordsetPar("SELECT * FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(strCodice))
        strCampoDes = "an_descr1"
      Case "ARTFASI"
        dttOut = OpenRecordsetPar("SELECT * FROM artfasi WHERE codditt = @p0 AND af_codart = @p1 AND af_fase = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strPar1), NTSCInt(strCodice))
        strCampoDes = "af_descr"
      Case Else
        Return MyBase.ValCodiceDb(strCodice, strDitta, strTabella, strTipo, strDescr, dttOut, strPar1, strPar2, strPar3, dbConn)
    End Select
    strDescr = If(dttOut.Rows.Count > 0 AndAlso strCampoDes <> "", NTSCStr(dttOut.Rows(0)(strCampoDes)), "")
    Return dttOut.Rows.Count > 0
  End Function

  ''' <summary>The company's double entry settings (tabpecx): the clearing accounts.</summary>
  Public Overridable Sub GetTabpecx(ByVal strDitta As String, ByRef dttOut As DataTable)
    dttOut = OpenRecordsetPar("SELECT * FROM tabpecx WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
  End Sub

  ''' <summary>How the general ledger account lContoCG splits among analytic accounts (anacent2).</summary>
  Public Overridable Function GetAnacent2(ByVal strDitta As String, ByVal lContoCG As Integer, ByRef dttOut As DataTable) As Boolean
    dttOut = OpenRecordsetPar("SELECT * FROM anacent2 WHERE codditt = @p0 AND anc2_conto = @p1 ORDER BY anc2_contoca", CLE__APP.DBTIPO.DBAZI, strDitta, lContoCG)
    Return True
  End Function

  ''' <summary>The analytic account linked to the general ledger account lContoCG in the table of sales accounts (tabcove), 0 when none.</summary>
  Public Overridable Function GetContoCAdaContoCGTabcove(ByVal strDitta As String, ByVal lContoCG As Integer) As Integer
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_concova FROM tabcove WHERE codditt = @p0 AND tb_concove = @p1 AND tb_concova <> 0 ORDER BY tb_codcove",
                                            CLE__APP.DBTIPO.DBAZI, strDitta, lContoCG)
    Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!tb_concova), 0)
  End Function
#End Region

#Region " Read and write "
  ''' <summary>
  ''' Fills table PRIANA2 of ds with the rows (both sides) that strWhere selects, each with ts,
  ''' the descriptions of its codes (xx_codcaca, xx_conto, xx_codcena ...), the flags of its
  ''' analytic account (xx_accperi, xx_rich*) and, for a side on a task, the task's remaining
  ''' figures (xx_pmqtares/xx_pmvalres), its cost handling and group budget flag. With bModPM it
  ''' takes new instances of the work tables ttproesec and tttasks.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByVal strWhere As String, ByRef ds As DataSet, ByVal bModPM As Boolean,
                                      ByRef lIITtproesebappo As Integer, ByRef lIItttasks As Integer) As Boolean
    Dim strSQL As String = "SELECT priana2.*, CAST(NULL AS timestamp) AS ts," &
      " tabcaca.tb_descaca AS xx_codcaca, anagca.ac_descr1 AS xx_conto, anagra.an_descr1 AS xx_contocg, tabcena.tb_descena AS xx_codcena," &
      " tabcfam.tb_descfam AS xx_codcfam, commess.co_descr1 AS xx_commeca, tabdivi.tb_desdivi AS xx_coddivi, tabstab.tb_desstab AS xx_codstab," &
      " artico.ar_descr AS xx_codart, artfasi.af_descr AS xx_fase, cli.an_descr1 AS xx_codcli, tabvalu.tb_desvalu AS xx_codvalu," &
      " anagca.ac_accperi AS xx_accperi, anagca.ac_richcena AS xx_richcena, anagca.ac_richcomm AS xx_richcomm, anagca.ac_richcfam AS xx_richcfam," &
      " anagca.ac_richdivi AS xx_richdivi, anagca.ac_richstab AS xx_richstab, anagca.ac_richarti AS xx_richarti, anagca.ac_richcli AS xx_richcli," &
      " tasks.tsk_wbs AS xx_idwbs, COALESCE(tasks.tsk_remqta, 0) AS xx_pmqtares, CAST(0 AS numeric) AS xx_pmqtarim," &
      " COALESCE(tasks.tsk_remcost, 0) AS xx_pmvalres, CAST(0 AS numeric) AS xx_pmvalrim, COALESCE(priana2.pa2_pmqtadis, 0) AS xx_pmqtadisda," &
      " COALESCE(priana2.pa2_pmvaldis, 0) AS xx_pmvaldisda, CAST(0 AS numeric) AS xx_pmtemprim, COALESCE(tasks.tsk_gestcost, '1') AS xx_gestcost," &
      " COALESCE(tasks.tsk_prevgrup, 'N') AS xx_prevgrup" &
      " FROM priana2" &
      " LEFT JOIN tabcaca ON tabcaca.codditt = priana2.codditt AND tabcaca.tb_codcaca = priana2.pa2_codcaca" &
      " LEFT JOIN anagca ON anagca.codditt = priana2.codditt AND anagca.ac_conto = priana2.pa2_conto" &
      " LEFT JOIN anagra ON anagra.codditt = priana2.codditt AND anagra.an_conto = priana2.pa2_contocg" &
      " LEFT JOIN anagra cli ON cli.codditt = priana2.codditt AND cli.an_conto = priana2.pa2_codcli" &
      " LEFT JOIN tabcena ON tabcena.codditt = priana2.codditt AND tabcena.tb_codcena = priana2.pa2_codcena" &
      " LEFT JOIN tabcfam ON tabcfam.codditt = priana2.codditt AND tabcfam.tb_codcfam = priana2.pa2_codcfam" &
      " LEFT JOIN commess ON commess.codditt = priana2.codditt AND commess.co_comme = priana2.pa2_commeca" &
      " LEFT JOIN tabdivi ON tabdivi.codditt = priana2.codditt AND tabdivi.tb_coddivi = priana2.pa2_coddivi" &
      " LEFT JOIN tabstab ON tabstab.codditt = priana2.codditt AND tabstab.tb_codstab = priana2.pa2_codstab" &
      " LEFT JOIN artico ON artico.codditt = priana2.codditt AND artico.ar_codart = priana2.pa2_codart" &
      " LEFT JOIN artfasi ON artfasi.codditt = priana2.codditt AND artfasi.af_codart = priana2.pa2_codart AND artfasi.af_fase = priana2.pa2_fase" &
      " LEFT JOIN tabvalu ON tabvalu.tb_codvalu = priana2.pa2_codvalu" &
      " LEFT JOIN tasks ON tasks.codditt = priana2.codditt AND tasks.tsk_commeca = priana2.pa2_commeca AND tasks.tsk_taskid = priana2.pa2_idwbs" &
      " WHERE priana2.codditt = @p0"
    TraduciWhere(strWhere, strSQL)
    strSQL &= " ORDER BY priana2.pa2_progr, priana2.pa2_rigarg"
    If ds Is Nothing Then ds = New DataSet
    If ds.Tables.Contains("PRIANA2") Then ds.Tables.Remove("PRIANA2")
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
    dtt.TableName = "PRIANA2"
    ds.Tables.Add(dtt)
    For Each dc As DataColumn In ds.Tables("PRIANA2").Columns
      dc.ReadOnly = False
      dc.AllowDBNull = True
    Next
    If bModPM Then
      lIITtproesebappo = GetTblInstId("TTPROESEC")
      lIItttasks = GetTblInstId("TTTASKS")
    End If
    lInstEsec = lIITtproesebappo
    Return True
  End Function

  ''' <summary>The row of side nRigarg of an entry, for priana2: the pa2_ columns, or the xx2_ ones (the Avere side the entity joined in) written as pa2_; the values go into valori as @p0, @p1 ...</summary>
  Private Function Lato(ByVal dtt As DataTable, ByVal dtr As DataRow, ByVal nRigarg As Integer, ByVal valori As List(Of Object)) As String
    Dim strOrig As String = If(nRigarg = 1, "pa2_", "xx2_")
    Dim strEscludi As String = ""
    ' Only the columns priana2 has are written (the joined table carries pa2_ and xx2_ twins of each).
    Dim dttDest As DataTable = OpenRecordset("SELECT * FROM priana2 WHERE 1 = 0")
    Return "INSERT INTO priana2 " & GetQueryInsertPar(dtt, dtr, "pa2_", valori, strEscludi, dttDest, strOrig)
  End Function

  ''' <summary>
  ''' Writes the entries of table PRIANA2: a deleted entry loses both its rows, an added or
  ''' changed one is written again as its Dare row (pa2_) and its Avere row (xx2_, rigarg 2),
  ''' with the operator and time of the change. With bModPM the executions of the work table for
  ''' the entries saved replace theirs in proeseb, and the tasks' actual and remaining figures
  ''' follow. All in one transaction.
  ''' </summary>
  Public Overridable Function SaveData(ByVal strDitta As String, ByRef ds As DataSet, ByVal bModPM As Boolean) As Boolean
    Dim dtt As DataTable = ds.Tables("PRIANA2")
    Dim dbConn As DbConnection = ApriDB(CLE__APP.DBTIPO.DBAZI)
    Dim strSQL As String = ""
    Try
      ApriTrans(dbConn)
      For Each dtr As DataRow In dtt.Rows
        Select Case dtr.RowState
          Case DataRowState.Deleted
            Dim lProgr As Integer = NTSCInt(dtr("pa2_progr", DataRowVersion.Original))
            strSQL = "DELETE FROM priana2 WHERE codditt = @p0 AND pa2_progr = @p1"
            ExecuteParConn(strSQL, dbConn, strDitta, lProgr)
            If bModPM Then AggProesebDaTT(strDitta, lProgr, dbConn)
          Case DataRowState.Added, DataRowState.Modified
            Dim lProgr As Integer = NTSCInt(dtr!pa2_progr)
            If dtr.RowState = DataRowState.Modified Then
              Dim lOld As Integer = NTSCInt(dtr("pa2_progr", DataRowVersion.Original))
              strSQL = "DELETE FROM priana2 WHERE codditt = @p0 AND pa2_progr = @p1"
              ExecuteParConn(strSQL, dbConn, strDitta, lOld)
            End If
            ' The values written are set on a copy, so that the entity's column handlers don't run.
            Dim dttW As DataTable = dtt.Clone
            For Each dc As DataColumn In dttW.Columns
              dc.ReadOnly = False
            Next
            dttW.ImportRow(dtr)
            Dim dtrW As DataRow = dttW.Rows(0)
            dtrW!codditt = strDitta
            dtrW!pa2_rigarg = 1
            dtrW!xx2_rigarg = 2
            dtrW!xx2_progr = lProgr
            For Each strSuf As String In New String() {"datreg", "numreg", "codcaca", "origine", "escomp", "codvalu", "cambio", "datdoc", "numdoc", "alfdoc", "riga"}
              If dttW.Columns.Contains("pa2_" & strSuf) AndAlso dttW.Columns.Contains("xx2_" & strSuf) Then dtrW("xx2_" & strSuf) = dtrW("pa2_" & strSuf)
            Next
            dtrW!pa2_opnome = oApp.User.Nome : dtrW!xx2_opnome = oApp.User.Nome
            dtrW!pa2_ultagg = Now : dtrW!xx2_ultagg = Now
            For nRigarg As Integer = 1 To 2
              Dim lstVal As New List(Of Object)
              strSQL = Lato(dttW, dtrW, nRigarg, lstVal)
              ExecuteParConn(strSQL, dbConn, lstVal.ToArray)
            Next
            If bModPM Then AggProesebDaTT(strDitta, lProgr, dbConn)
        End Select
      Next
      ChiudiTrans()
      dtt.AcceptChanges()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ChiudiDB(dbConn)
    End Try
  End Function

  ''' <summary>Adds dQta/dValore to the actual figures of a task and takes them from its remaining ones.</summary>
  Private Sub AggTask(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer, ByVal dQta As Decimal, ByVal dValore As Decimal, ByVal dbConn As DbConnection)
    ExecuteParConn("UPDATE tasks SET tsk_actqta = ISNULL(tsk_actqta, 0) + @p0, tsk_remqta = ISNULL(tsk_remqta, 0) - @p0" &
            ", tsk_actcost = ISNULL(tsk_actcost, 0) + @p1, tsk_remcost = ISNULL(tsk_remcost, 0) - @p1" &
            " WHERE codditt = @p2 AND tsk_commeca = @p3 AND tsk_taskid = @p4", dbConn, dQta, dValore, strDitta, lCommeca, lTaskid)
  End Sub

  ''' <summary>The executions of entry lProgr in proeseb become those of the work table (ttproesec, instance of GetData); the tasks follow.</summary>
  Private Sub AggProesebDaTT(ByVal strDitta As String, ByVal lProgr As Integer, ByVal dbConn As DbConnection)
    Dim strWhere As String = " WHERE codditt = @p0 AND pes_paprogr = @p1 AND pes_prog = @p2"
    For Each dtr As DataRow In OpenRecordsetParConn("SELECT pes_commeca, pes_taskid, pes_qta, pes_valore FROM proeseb" & strWhere, dbConn, strDitta, lProgr, PROG).Rows
      AggTask(strDitta, NTSCInt(dtr!pes_commeca), NTSCInt(dtr!pes_taskid), -NTSCDec(dtr!pes_qta), -NTSCDec(dtr!pes_valore), dbConn)
    Next
    ExecuteParConn("DELETE FROM proeseb" & strWhere, dbConn, strDitta, lProgr, PROG)
    Dim strCampi As String = "pes_esecid, pes_commeca, pes_taskid, pes_datreg, pes_qta, pes_valore, pes_prog, pes_padatreg, pes_panumreg, pes_paprogr"
    ExecuteParConn("INSERT INTO proeseb (codditt, " & strCampi & ") SELECT codditt, " & strCampi & " FROM ttproesec" & strWhere & " AND instid = @p3", dbConn, strDitta, lProgr, PROG, lInstEsec)
    For Each dtr As DataRow In OpenRecordsetParConn("SELECT pes_commeca, pes_taskid, pes_qta, pes_valore FROM proeseb" & strWhere, dbConn, strDitta, lProgr, PROG).Rows
      AggTask(strDitta, NTSCInt(dtr!pes_commeca), NTSCInt(dtr!pes_taskid), NTSCDec(dtr!pes_qta), NTSCDec(dtr!pes_valore), dbConn)
    Next
  End Sub
#End Region

#Region " Project management "
  ''' <summary>True when task lTaskid of job lCommeca exists.</summary>
  Public Overridable Function LegTaskRk(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tsk_taskid FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid).Rows.Count > 0
  End Function

  ''' <summary>The parent task of task lTaskid (0 when none).</summary>
  Public Overridable Function GetTaskPadre(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer) As Integer
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tsk_uidpadre FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid)
    Return If(dtt.Rows.Count > 0, NTSCInt(dtt.Rows(0)!tsk_uidpadre), 0)
  End Function

  ''' <summary>True when task lTaskid of job lCommeca hangs from task lTaskidPadre.</summary>
  Public Overridable Function GetTaskFromTaskIdETaskIdPadre(ByVal strDitta As String, ByVal lCommeca As Integer, ByVal lTaskid As Integer, ByVal lTaskidPadre As Integer) As Boolean
    Return OpenRecordsetPar("SELECT tsk_taskid FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2 AND tsk_uidpadre = @p3",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, lTaskidPadre).Rows.Count > 0
  End Function

  ''' <summary>
  ''' Keeps the work table strTabEsec (ttproesec, instance lInstEsec) in step with the side of
  ''' entry lProgr in dttPriana (pa_ columns, pa_pmtaskid the task): nOper 1 takes back the
  ''' execution that side had posted, nOper 0 posts it again, quantity pa_pmqtadis and value
  ''' pa_pmvaldis, positive on Dare and negative on Avere. A side with no job or task posts
  ''' nothing. strTabPriana/lInstPriana name the caller's copy of the journal, which holds no
  ''' more than dttPriana here. SaveData carries the work table to proeseb.
  ''' </summary>
  Public Overridable Function AggProesebDaPrianaDao(ByVal strDitta As String, ByVal nOper As Integer, ByVal strTabPriana As String, ByVal lInstPriana As Integer,
                                                    ByVal strTabEsec As String, ByVal lInstEsec As Integer, ByVal lProgr As Integer, ByVal dbConn As DbConnection,
                                                    ByVal dttPriana As DataTable) As Boolean
    For Each dtr As DataRow In dttPriana.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      Dim lCommeca As Integer = NTSCInt(dtr!pa_commeca)
      Dim lTaskid As Integer = NTSCInt(dtr!pa_pmtaskid)
      If lCommeca = 0 OrElse lTaskid = 0 Then Continue For
      Dim strDarave As String = NTSCStr(dtr!pa_darave)
      If nOper = 1 Then
        ExecutePar("DELETE FROM " & strTabEsec & " WHERE codditt = @p0 AND instid = @p1 AND pes_paprogr = @p2 AND pes_commeca = @p3 AND pes_taskid = @p4 AND pes_prog = @p5",
                   CLE__APP.DBTIPO.DBAZI, strDitta, lInstEsec, lProgr, lCommeca, lTaskid, PROG)
      Else
        Dim dSegno As Decimal = If(strDarave = "A", -1D, 1D)
        Dim lEsecid As Integer = Math.Max(NTSCInt(OpenRecordsetPar("SELECT MAX(pes_esecid) FROM proeseb WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0)),
                                          NTSCInt(OpenRecordsetPar("SELECT MAX(pes_esecid) FROM " & strTabEsec & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0))) + 1
        Dim oDatreg As Object = If(IsDBNull(dtr!pa_datreg), CObj(Now.Date), CObj(NTSCDate(dtr!pa_datreg)))
        ExecutePar("INSERT INTO " & strTabEsec & " (codditt, instid, pes_esecid, pes_commeca, pes_taskid, pes_datreg, pes_qta, pes_valore, pes_prog, pes_padatreg, pes_panumreg, pes_paprogr)" &
                   " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)", CLE__APP.DBTIPO.DBAZI,
                   strDitta, lInstEsec, lEsecid, lCommeca, lTaskid, oDatreg, Math.Abs(NTSCDec(dtr!pa_pmqtadis)) * dSegno, Math.Abs(NTSCDec(dtr!pa_pmvaldis)) * dSegno,
                   PROG, oDatreg, NTSCInt(dtr!pa_numreg), lProgr)
      End If
    Next
    Return True
  End Function
#End Region
End Class
