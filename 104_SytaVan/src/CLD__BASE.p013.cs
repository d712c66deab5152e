// The project-progress members that the accounting parts (013 CLDCGDIST, 197 CLDCGPRIN) and the
// data classes of 141, 186 and 234 call as base members. A job (commess) is split into tasks
// (tasks: tsk_commeca, tsk_taskid, with their budget tsk_base*); each analytic row that draws
// on a task (pa_commeca, pa_pmtaskid, pa_pmqtadis, pa_pmvaldis) is an execution of it, kept in
// proeseb. ttproesec is the work copy of proeseb and tttasks the work copy of tasks, one set of
// rows per instance id (GetTblInstId/ResetTblInstId).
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
				string strWhere = " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
					" AND pes_commeca = " + lCommeca + " AND pes_taskid = " + lTaskid;
				strSQL = "DELETE FROM ttproesec" + strWhere + " AND instid = " + lInstId;
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
				strSQL = "INSERT INTO ttproesec (codditt, instid, " + strCampi + ")" +
					" SELECT codditt, " + lInstId + ", " + strCampi + " FROM proeseb" + strWhere;
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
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
					" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + lInstId +
					" AND pes_commeca = " + lCommeca + " AND pes_paprogr = " + lProgr;
				DataTable dtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, (DbConnection)null);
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
				string strWhereTask = " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
					" AND tsk_commeca = " + lCommeca + " AND tsk_taskid = " + lTaskid;
				strSQL = "SELECT tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask, tsk_gestcost, tsk_prevgrup, tsk_rilasciato," +
					" tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta FROM tasks" + strWhereTask;
				DataTable dttTask = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, (DbConnection)null);
				if (dttTask.Rows.Count == 0) return false;
				DataRow dtrTask = dttTask.Rows[0];

				strSQL = "SELECT SUM(pes_qta) AS qta, SUM(pes_valore) AS valore FROM " + strTabEsec +
					" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + lInstEsec +
					" AND pes_commeca = " + lCommeca + " AND pes_taskid = " + lTaskid +
					" AND pes_esecid <> " + nEsecIdEscluso + " AND pes_datreg <= " + CLN__STD.CDataSQL(dtData);
				DataTable dttEsec = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, (DbConnection)null);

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

				strSQL = "DELETE FROM tttasks" + strWhereTask + " AND instid = " + lInstTasks;
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, null);
				strSQL = "INSERT INTO tttasks (codditt, instid, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask," +
					" tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta, tsk_remqta, tsk_remcost)" +
					" SELECT codditt, " + lInstTasks + ", tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_tipotask," +
					" tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_basecost, tsk_basecostun, tsk_basework, tsk_baseqta, " +
					CLN__STD.CDblSQL(decQtaRes) + ", " + CLN__STD.CDblSQL(decValRes) + " FROM tasks" + strWhereTask;
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI, null);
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
					string strWhereReg = " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) +
						" AND pes_padatreg = " + CLN__STD.CDataSQL(strDatreg) + " AND pes_panumreg = " + lNumreg;
					strSQL = "SELECT pes_commeca, pes_taskid, pes_qta, pes_valore FROM proeseb" + strWhereReg;
					DataTable dttOld = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
					foreach (DataRow dtrOld in dttOld.Rows)
					{
						strSQL = QueryAggTask(strDitta, CLN__STD.NTSCInt(dtrOld["pes_commeca"]), CLN__STD.NTSCInt(dtrOld["pes_taskid"]),
							-CLN__STD.NTSCDec(dtrOld["pes_qta"]), -CLN__STD.NTSCDec(dtrOld["pes_valore"]));
						Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
					}
					strSQL = "DELETE FROM proeseb" + strWhereReg;
					Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
				}
				if (strState == "N" || strState == "U")
				{
					strSQL = "SELECT MAX(pes_esecid) FROM proeseb WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
					int lEsecid = CLN__STD.NTSCInt(OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn).Rows[0][0]);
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
							" pes_padatreg, pes_panumreg, pes_paprogr) VALUES (" + CLN__STD.CStrSQL(strDitta) + ", " + lEsecid + ", " +
							lCommeca + ", " + lTaskid + ", " + CLN__STD.CDataSQL(strDatreg) + ", " + CLN__STD.CDblSQL(dQta) + ", " +
							CLN__STD.CDblSQL(dValore) + ", " + CLN__STD.CStrSQL(strProg) + ", " + CLN__STD.CDataSQL(strDatreg) + ", " +
							lNumreg + ", " + CLN__STD.NTSCInt(dtr["pa_progr"]) + ")";
						Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
						strSQL = QueryAggTask(strDitta, lCommeca, lTaskid, dQta, dValore);
						Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn);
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

		/// <summary>Adds an execution of dQta/dValore to the actual figures of a task and takes it from the remaining ones.</summary>
		private string QueryAggTask(string strDitta, int lCommeca, int lTaskid, decimal dQta, decimal dValore)
		{
			return "UPDATE tasks SET tsk_actqta = ISNULL(tsk_actqta, 0) + " + CLN__STD.CDblSQL(dQta) +
				", tsk_remqta = ISNULL(tsk_remqta, 0) - " + CLN__STD.CDblSQL(dQta) +
				", tsk_actcost = ISNULL(tsk_actcost, 0) + " + CLN__STD.CDblSQL(dValore) +
				", tsk_remcost = ISNULL(tsk_remcost, 0) - " + CLN__STD.CDblSQL(dValore) +
				" WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND tsk_commeca = " + lCommeca + " AND tsk_taskid = " + lTaskid;
		}
	}
}
