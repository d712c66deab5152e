// The project-progress members that the accounting parts (013 CLDCGDIST, 197 CLDCGPRIN) and the
// data classes of 141, 186 and 234 call as base members. A job (commess) is split into tasks
// (tasks: tsk_commeca, tsk_taskid, with their budget tsk_base*); each analytic row that draws
// on a task (pa_commeca, pa_pmtaskid, pa_pmqtadis, pa_pmvaldis) is an execution of it, kept in
// proeseb. ttproesec is the work copy of proeseb and tttasks the work copy of tasks, one set of
// rows per instance id (GetTblInstId/ResetTblInstId). The task reads (LegTaskGr, IdTaskOk,
// LegGestCostPadreDao, ControllaSalconFratelliDao) serve 141 CLDVEBOLL, 316 CLDCXPRIA and 605 CLDPMAVUT.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Copies the executions of task lTaskid of job lCommeca from proeseb into the work table
		/// ttproesec, instance lInstId, replacing what that instance held for the task.
		/// </summary>
		public virtual bool Caricattproesebappo(string strDitta, int lInstId, int lCommeca, int lTaskid, DbConnection dbConn = null)
		{
			string strSQL = "";
			try
			{
				string strCampi = "pes_esecid, pes_commeca, pes_taskid, pes_datreg, pes_qta, pes_valore, pes_prog," +
					" pes_padatreg, pes_panumreg, pes_paprogr, pes_mmtipork, pes_mmanno, pes_mmserie, pes_mmnum, pes_mmriga";
				string strWhere = " WHERE codditt = @p0" +
					" AND pes_commeca = @p1 AND pes_taskid = @p2";
				strSQL = "DELETE FROM ttproesec" + strWhere + " AND instid = @p3";
				ExecuteParConn(strSQL, dbConn, strDitta, lCommeca, lTaskid, lInstId);
				strSQL = "INSERT INTO ttproesec (codditt, instid, " + strCampi + ")" +
					" SELECT codditt, @p3, " + strCampi + " FROM proeseb" + strWhere;
				ExecuteParConn(strSQL, dbConn, strDitta, lCommeca, lTaskid, lInstId);
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}

		/// <summary>
		/// The execution id that the analytic row lProgr (pa_progr) of job lCommeca posted, as
		/// loaded in the work table strTabella (ttproesec), instance lInstId; 0 when it has none.
		/// </summary>
		public virtual int TrovaEsecIdDaPriana(string strDitta, string strTabella, int lInstId, int lCommeca, int lProgr)
		{
			string strSQL = "";
			try
			{
				strSQL = "SELECT pes_esecid FROM " + strTabella +
					" WHERE codditt = @p0 AND instid = @p1" +
					" AND pes_commeca = @p2 AND pes_paprogr = @p3";
				DataTable dtt = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lInstId, lCommeca, lProgr);
				return dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0]["pes_esecid"]) : 0;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}

		/// <summary>
		/// Reads task lTaskid of job lCommeca with what is left of its budget: the budget
		/// (tsk_baseqta, tsk_basecost) less the executions of the work table strTabEsec, instance
		/// lInstEsec (see Caricattproesebappo), dated up to dtData, leaving out execution
		/// nEsecIdEscluso (the one of the row being edited). The task goes, with its residuals in
		/// tsk_remqta/tsk_remcost, into tttasks, instance lInstTasks. False when the task does not
		/// exist. bControllaBaseCost and bPar change nothing here.
		/// </summary>
		public virtual bool LegTasksCompleteDao(string strDitta, string strTabEsec, int lInstEsec, int lInstTasks, int lCommeca, int lTaskid,
			int nEsecIdEscluso, DateTime dtData, bool bControllaBaseCost, ref string strTaskid, ref string strDarave, ref string strTipotask,
			ref string strGestcost, ref decimal decQtaRes, ref decimal decQtaRes2, ref decimal decValRes, ref decimal decBasecost,
			ref decimal decBasecostun, ref decimal decBasework, ref decimal decBaseqta, ref string strPrevgrup, bool bPar, ref string strRilasciato)
		{
			string strSQL = "";
			try
			{
				string strWhereTask = " WHERE codditt = @p0" +
					" AND tsk_commeca = @p1 AND tsk_taskid = @p2";
				strSQL = "SELECT tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask, tsk_gestcost, tsk_prevgrup, tsk_rilasciato," +
					" tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta FROM tasks" + strWhereTask;
				DataTable dttTask = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid);
				if (dttTask.Rows.Count == 0) return false;
				DataRow dtrTask = dttTask.Rows[0];

				strSQL = "SELECT SUM(pes_qta) AS qta, SUM(pes_valore) AS valore FROM " + strTabEsec +
					" WHERE codditt = @p0 AND instid = @p3" +
					" AND pes_commeca = @p1 AND pes_taskid = @p2" +
					" AND pes_esecid <> @p4 AND pes_datreg <= @p5";
				DataTable dttEsec = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, lInstEsec, nEsecIdEscluso, dtData.Date);

				strTaskid = CLN__STD.NTSCStr(dtrTask["tsk_taskid"]);
				strDarave = CLN__STD.NTSCStr(dtrTask["tsk_darave"]);
				strTipotask = CLN__STD.NTSCStr(dtrTask["tsk_tipotask"]);
				strGestcost = CLN__STD.NTSCStr(dtrTask["tsk_gestcost"]);
				strPrevgrup = CLN__STD.NTSCStr(dtrTask["tsk_prevgrup"]);
				if (strPrevgrup == "") strPrevgrup = "N";
				strRilasciato = CLN__STD.NTSCStr(dtrTask["tsk_rilasciato"]);
				decBasecost = CLN__STD.NTSCDec(dtrTask["tsk_basecost"]);
				decBasecostun = CLN__STD.NTSCDec(dtrTask["tsk_basecostun"]);
				decBasework = CLN__STD.NTSCDec(dtrTask["tsk_basework"]);
				decBaseqta = CLN__STD.NTSCDec(dtrTask["tsk_baseqta"]);
				decQtaRes = decBaseqta - CLN__STD.NTSCDec(dttEsec.Rows[0]["qta"]);
				decQtaRes2 = decQtaRes;
				decValRes = decBasecost - CLN__STD.NTSCDec(dttEsec.Rows[0]["valore"]);

				strSQL = "DELETE FROM tttasks" + strWhereTask + " AND instid = @p3";
				ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, lInstTasks);
				strSQL = "INSERT INTO tttasks (codditt, instid, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask," +
					" tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta, tsk_remqta, tsk_remcost)" +
					" SELECT codditt, @p3, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask," +
					" tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta, " +
					"@p4, @p5 FROM tasks" + strWhereTask;
				ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, lInstTasks, decQtaRes, decValRes);
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}

		/// <summary>
		/// Posts to proeseb the executions of the journal entry strDatreg/lNumreg, on dbConn (in the
		/// caller's transaction). strState "U" and "D" first take back what the entry had posted
		/// (its proeseb rows and their share of the tasks' actual/remaining figures); "N" and "U"
		/// then post every row of dttPriana (pa_ columns) that names a job and a task: quantity
		/// pa_pmqtadis and value pa_pmvaldis, positive on a Dare row and negative on an Avere row,
		/// added to tsk_actqta/tsk_actcost and taken from tsk_remqta/tsk_remcost. strProg is the
		/// program that posts (BNCGPRIN, BNCGDIST).
		/// </summary>
		public virtual bool AggProeseb(string strProg, DbConnection dbConn, string strDitta, string strDatreg, int lNumreg, DataTable dttPriana, string strState)
		{
			string strSQL = "";
			try
			{
				if (strState == "U" || strState == "D")
				{
					string strWhereReg = " WHERE codditt = @p0" +
						" AND pes_padatreg = @p1 AND pes_panumreg = @p2";
					strSQL = "SELECT pes_commeca, pes_taskid, pes_qta, pes_valore FROM proeseb" + strWhereReg;
					DataTable dttOld = OpenRecordsetParConn(strSQL, dbConn, strDitta, CLN__STD.NTSCDate(strDatreg).Date, lNumreg);
					foreach (DataRow dtrOld in dttOld.Rows)
					{
						strSQL = QueryAggTask;
						ExecuteParConn(strSQL, dbConn, strDitta, CLN__STD.NTSCInt(dtrOld["pes_commeca"]), CLN__STD.NTSCInt(dtrOld["pes_taskid"]),
							-CLN__STD.NTSCDec(dtrOld["pes_qta"]), -CLN__STD.NTSCDec(dtrOld["pes_valore"]));
					}
					strSQL = "DELETE FROM proeseb" + strWhereReg;
					ExecuteParConn(strSQL, dbConn, strDitta, CLN__STD.NTSCDate(strDatreg).Date, lNumreg);
				}
				if (strState == "N" || strState == "U")
				{
					strSQL = "SELECT MAX(pes_esecid) FROM proeseb WHERE codditt = @p0";
					int lEsecid = CLN__STD.NTSCInt(OpenRecordsetParConn(strSQL, dbConn, strDitta).Rows[0][0]);
					foreach (DataRow dtr in dttPriana.Rows)
					{
						if (dtr.RowState == DataRowState.Deleted) continue;
						int lCommeca = CLN__STD.NTSCInt(dtr["pa_commeca"]);
						int lTaskid = CLN__STD.NTSCInt(dtr["pa_pmtaskid"]);
						if (lCommeca == 0 || lTaskid == 0) continue;
						decimal dSegno = CLN__STD.NTSCStr(dtr["pa_darave"]) == "D" ? 1 : -1;
						decimal dQta = CLN__STD.NTSCDec(dtr["pa_pmqtadis"]) * dSegno;
						decimal dValore = CLN__STD.NTSCDec(dtr["pa_pmvaldis"]) * dSegno;
						lEsecid++;
						strSQL = "INSERT INTO proeseb (codditt, pes_esecid, pes_commeca, pes_taskid, pes_datreg, pes_qta, pes_valore, pes_prog," +
							" pes_padatreg, pes_panumreg, pes_paprogr) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p4, @p8, @p9)";
						ExecuteParConn(strSQL, dbConn, strDitta, lEsecid, lCommeca, lTaskid, CLN__STD.NTSCDate(strDatreg).Date, dQta, dValore, strProg,
							lNumreg, CLN__STD.NTSCInt(dtr["pa_progr"]));
						strSQL = QueryAggTask;
						ExecuteParConn(strSQL, dbConn, strDitta, lCommeca, lTaskid, dQta, dValore);
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}

		/// <summary>Adds an execution of dQta/dValore (@p3/@p4) to the actual figures of a task (company, job, task: @p0 to @p2) and takes it from the remaining ones.</summary>
		private const string QueryAggTask = "UPDATE tasks SET tsk_actqta = ISNULL(tsk_actqta, 0) + @p3" +
			", tsk_remqta = ISNULL(tsk_remqta, 0) - @p3" +
			", tsk_actcost = ISNULL(tsk_actcost, 0) + @p4" +
			", tsk_remcost = ISNULL(tsk_remcost, 0) - @p4" +
			" WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2";

		/// <summary>
		/// Reads task strTaskid of job strCommeca from strTabella (tasks, or the work copy tttasks of
		/// instance lInstId): its WBS code, its Dare/Avere kind (tsk_darave), its type, its cost
		/// handling, its group budget flag, and "S" in strAggSubTask when other tasks hang from it (a
		/// group task). False when the task does not exist. bPar changes nothing here.
		/// </summary>
		public virtual bool LegTaskGr(string strDitta, string strCommeca, string strTaskid, string strTabella, int lInstId, bool bPar,
			ref string strWbsId, ref string strDarave, ref string strTipotask, ref string strGestcost, ref string strPrevgrup, ref string strAggSubTask,
			DbConnection dbConn = null)
		{
			bool bTemp = strTabella.ToUpper() != "TASKS";
			string strIst = bTemp ? " AND instid = @p3" : "";
			DataTable dtt = OpenRecordsetPar("SELECT * FROM " + strTabella + " WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2" + strIst,
				CLE__APP.DBTIPO.DBAZI, strDitta, CLN__STD.NTSCInt(strCommeca), CLN__STD.NTSCInt(strTaskid), lInstId);
			if (dtt.Rows.Count == 0) return false;
			DataRow dtr = dtt.Rows[0];
			strWbsId = dtt.Columns.Contains("tsk_wbs") && CLN__STD.NTSCStr(dtr["tsk_wbs"]).Trim() != "" ? CLN__STD.NTSCStr(dtr["tsk_wbs"]).Trim() : CLN__STD.NTSCInt(dtr["tsk_taskid"]).ToString();
			strDarave = CLN__STD.NTSCStr(dtr["tsk_darave"]);
			strTipotask = CLN__STD.NTSCStr(dtr["tsk_tipotask"]);
			strGestcost = CLN__STD.NTSCStr(dtr["tsk_gestcost"]);
			strPrevgrup = CLN__STD.NTSCStr(dtr["tsk_prevgrup"]) == "" ? "N" : CLN__STD.NTSCStr(dtr["tsk_prevgrup"]);
			strAggSubTask = OpenRecordsetPar("SELECT tsk_taskid FROM " + strTabella + " WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_uidpadre = @p2" + strIst,
				CLE__APP.DBTIPO.DBAZI, strDitta, CLN__STD.NTSCInt(strCommeca), CLN__STD.NTSCInt(strTaskid), lInstId).Rows.Count > 0 ? "S" : "N";
			return true;
		}

		/// <summary>
		/// Whether task lTaskid of job lCommeca, of type strTipotask, may take a document row: it exists
		/// with that type and is neither cancelled (tsk_annullato) nor closed (tsk_flevas). nCausale, the
		/// row's stock reason, changes nothing here.
		/// </summary>
		public virtual bool IdTaskOk(string strDitta, string strTipotask, int lCommeca, int lTaskid, int nCausale)
		{
			return OpenRecordsetPar("SELECT tsk_taskid FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2 AND tsk_tipotask = @p3" +
				" AND COALESCE(tsk_annullato, 'N') <> 'S' AND COALESCE(tsk_flevas, 'N') <> 'S'", CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid, strTipotask).Rows.Count > 0;
		}

		/// <summary>The cost handling (tsk_gestcost) of the parent of task lTaskid, "" when it has none.</summary>
		public virtual string LegGestCostPadreDao(string strDitta, int lCommeca, int lTaskid)
		{
			DataTable dtt = OpenRecordsetPar("SELECT padre.tsk_gestcost FROM tasks INNER JOIN tasks padre ON padre.codditt = tasks.codditt" +
				" AND padre.tsk_commeca = tasks.tsk_commeca AND padre.tsk_taskid = tasks.tsk_uidpadre" +
				" WHERE tasks.codditt = @p0 AND tasks.tsk_commeca = @p1 AND tasks.tsk_taskid = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid);
			return dtt.Rows.Count > 0 ? CLN__STD.NTSCStr(dtt.Rows[0]["tsk_gestcost"]) : "";
		}

		/// <summary>
		/// For a task closed in full: the other tasks with the same parent (the same group budget) must
		/// be closed too, that is evaded (tsk_flevas "S") or with nothing left to spend, counting the
		/// executions of the work table strTabEsec (instance lInstEsec) not yet saved; the work copy
		/// strTabTasks (instance lInstTasks) wins over tasks for a task it holds. False with the open
		/// ones listed in strMsg. bPar changes nothing here.
		/// </summary>
		public virtual bool ControllaSalconFratelliDao(string strDitta, string strTabEsec, int lInstEsec, string strTabTasks, int lInstTasks,
			int lCommeca, int lTaskid, bool bPar, ref string strMsg, DbConnection dbConn)
		{
			strMsg = "";
			DataTable dttPadre = OpenRecordsetPar("SELECT tsk_uidpadre FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1 AND tsk_taskid = @p2",
				CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lTaskid);
			int lPadre = dttPadre.Rows.Count > 0 ? CLN__STD.NTSCInt(dttPadre.Rows[0]["tsk_uidpadre"]) : 0;
			if (lPadre == 0) return true;
			DataTable dtt = OpenRecordsetPar("SELECT t.tsk_taskid, t.tsk_descr, t.tsk_flevas, COALESCE(w.tsk_remcost, t.tsk_remcost, 0) AS xx_remcost," +
				" (SELECT COALESCE(SUM(e.pes_valore), 0) FROM " + strTabEsec + " e WHERE e.codditt = t.codditt AND e.instid = @p3" +
				" AND e.pes_commeca = t.tsk_commeca AND e.pes_taskid = t.tsk_taskid" +
				" AND NOT EXISTS (SELECT 1 FROM proeseb p WHERE p.codditt = e.codditt AND p.pes_esecid = e.pes_esecid)) AS xx_nuove" +
				" FROM tasks t LEFT JOIN " + strTabTasks + " w ON w.codditt = t.codditt AND w.instid = @p4 AND w.tsk_commeca = t.tsk_commeca AND w.tsk_taskid = t.tsk_taskid" +
				" WHERE t.codditt = @p0 AND t.tsk_commeca = @p1 AND t.tsk_uidpadre = @p2 AND t.tsk_taskid <> @p5 ORDER BY t.tsk_taskid",
				CLE__APP.DBTIPO.DBAZI, strDitta, lCommeca, lPadre, lInstEsec, lInstTasks, lTaskid);
			foreach (DataRow dtr in dtt.Rows)
			{
				if (CLN__STD.NTSCStr(dtr["tsk_flevas"]) == "S") continue;
				if (CLN__STD.NTSCDec(dtr["xx_remcost"]) - CLN__STD.NTSCDec(dtr["xx_nuove"]) <= 0) continue;
				strMsg += "\r\nTask " + CLN__STD.NTSCInt(dtr["tsk_taskid"]).ToString() + " " + CLN__STD.NTSCStr(dtr["tsk_descr"]).Trim();
			}
			return strMsg == "";
		}
	}
}
