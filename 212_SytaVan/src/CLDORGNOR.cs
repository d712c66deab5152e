/*
 * Selects order-list (ordlist) rows from the company database and reads or updates related order
 * data. GetData returns distinct grouping rows, taking its FROM/WHERE text from GetData_CreaWhere.
 * GetOrdlistPerDoc then takes one such row as dtrOl and fetches the detail rows matching its keys,
 * so the columns GetData selects in each grouping mode must include every field GetOrdlistPerDoc
 * reads in that mode. The bModRA flag switches both queries from ordlist alone to movrdo joined to
 * ordlist, with currency data taken from testrdo. Every public method rethrows any failure as an
 * NTSException built by CLN__STD.GestError, passing along the SQL text it was running.
 */
using System;
using System.Collections;
using typGen = Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.CompilerServices;
using static Microsoft.VisualBasic.Interaction;

namespace SytaVan
{
	public class CLDORGNOR : CLD__BASE
	{
		/// <summary>
		/// Returns true as soon as one ordlist row exists for the given company and tipork whose
		/// ol_stato is not 'T' and whose ol_codvalu is non-zero. Otherwise returns false.
		/// </summary>
		public virtual bool CheckPropValuta(string strDitta, string strTipork)
		{
			System.Data.DataTable dttRecordset;
			string strSQL = "";

			dttRecordset = new System.Data.DataTable();
			try
			{
				// TOP 1 is enough because only the presence of a row matters, not how many there
				// are.
				strSQL = "SELECT top 1 ol_stato FROM ordlist WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_stato <> 'T' AND ol_codvalu <> 0 AND ol_tipork = " + CLN__STD.CStrSQL(strTipork);
				dttRecordset = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);
				if (dttRecordset.Rows.Count > 0)
					return true;
				return false;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
			finally
			{
				// Runs on both the return path and the exception path. It empties the local result
				// table.
				dttRecordset.Clear();
			}
		}

		public virtual bool GetData(string strDitta, string strOrdlistTipork, string strWhereOutArtico, bool bModRA, string strOrdlistProgressiviDaElab, int lConto, int lCommeca, int nMagaz, string strDatordini, string strDatordfin, string strDatconsini, string strDatconsfin, bool bGenerato, bool bConfermato, bool bCongelato, bool bEmRDA, bool bAppRDA, bool bEmRDO, bool bRaggruppa, bool bRaggrRigheComm, int nCodStabilimento, ref System.Data.DataTable dttOut)
		{
			try
			{
				// Forwards to the full overload with nSvalOpzione 0. That overload then returns
				// ol_cambio as the constant 0.0 instead of the real exchange rate.
				return this.GetData(strDitta, strOrdlistTipork, strWhereOutArtico, bModRA, strOrdlistProgressiviDaElab, lConto, lCommeca, nMagaz, strDatordini, strDatordfin, strDatconsini, strDatconsfin, bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bRaggruppa, bRaggrRigheComm, nCodStabilimento, ref dttOut, 0);
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, "", oApp.InfoError));
			}
		}

		/// <summary>
		/// Fills dttOut with distinct rows named ORDLIST, one per grouping key. The key is the row
		/// progressive when bRaggruppa is false. When grouping, it is supplier, warehouses and
		/// currency, plus commessa and subcommessa unless bRaggrRigheComm is set. Returns false
		/// only when the WHERE builder does.
		/// </summary>
		public virtual bool GetData(string strDitta, string strOrdlistTipork, string strWhereOutArtico, bool bModRA, string strOrdlistProgressiviDaElab, int lConto, int lCommeca, int nMagaz, string strDatordini, string strDatordfin, string strDatconsini, string strDatconsfin, bool bGenerato, bool bConfermato, bool bCongelato, bool bEmRDA, bool bAppRDA, bool bEmRDO, bool bRaggruppa, bool bRaggrRigheComm, int nCodStabilimento, ref System.Data.DataTable dttOut, int nSvalOpzione)
		{
			string OLTMPSQL = "";
			string strWhere = "";

			try
			{
				var tmpArgs = new object[]{strDitta, strOrdlistTipork, strWhereOutArtico, bModRA, strOrdlistProgressiviDaElab, lConto, lCommeca, nMagaz, strDatordini, strDatordfin, strDatconsini, strDatconsfin, bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bRaggruppa, bRaggrRigheComm, nCodStabilimento, dttOut, nSvalOpzione};
				var tmpParams = new ArrayList(tmpArgs);
				object tmpRetValue = null;
				// When the custom hook returns true, its result replaces this method's. dttOut is
				// read back from position 21 of the argument list, which is its index in tmpArgs,
				// so both must change together if the parameters change.
				if (CLN__STD.CheckInvokeCustomFunction(CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref tmpParams, ref tmpRetValue))
				{
					dttOut = (System.Data.DataTable) tmpParams[21];
					return Convert.ToBoolean(tmpRetValue);
				}

				// The builder output begins with the table list, not with WHERE, which is why "
				// FROM " is prepended below.
				if (! GetData_CreaWhere(strDitta, strOrdlistTipork, strWhereOutArtico, bModRA, strOrdlistProgressiviDaElab, lConto, lCommeca, nMagaz, strDatordini, strDatordfin, strDatconsini, strDatconsfin, bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, nCodStabilimento, ref strWhere))
					return false;

				// Without grouping, ol_progr is selected, so DISTINCT yields one row per list
				// entry. GetOrdlistPerDoc filters on that value in this mode.
				if (! bRaggruppa)
				{
					if (bModRA)
					{
						// In bModRA, progressive and supplier come from movrdo. testrdo is LEFT
						// JOINed, so a missing header gives a NULL currency, which the CASE turns
						// into 0. ol_netpid is the empty literal here, matching the
						// isnull(ol_netpid, '') test in GetOrdlistPerDoc.
						OLTMPSQL = "SELECT DISTINCT movrdo.rdo_progr As ol_progr, movrdo.rdo_conto As ol_conto, ol_magaz, ol_magaz2, ol_magimp, ol_commeca, ol_subcommeca, CASE WHEN testrdo.to_valuta IS NULL THEN 0 ELSE testrdo.to_valuta END AS ol_codvalu, '' as ol_netpid";
					}
					else
					{
						OLTMPSQL = "SELECT DISTINCT ol_progr, ol_conto, ol_magaz, ol_magaz2, ol_magimp, ol_commeca, ol_subcommeca, ol_codvalu, ol_netpid";
					} 
				}
				else
				{
					// Grouping with bRaggrRigheComm leaves commessa and subcommessa out of the
					// key. Rows that differ only in those columns then collapse into one group.
					if (! (bRaggrRigheComm))
					{
						if (bModRA)
						{
							OLTMPSQL = "SELECT DISTINCT movrdo.rdo_conto As ol_conto, ol_magaz, ol_magaz2, ol_magimp, ol_commeca, ol_subcommeca, CASE WHEN testrdo.to_valuta IS NULL THEN 0 ELSE testrdo.to_valuta END AS ol_codvalu, '' as ol_netpid";
						}
						else
						{
							OLTMPSQL = "SELECT DISTINCT ol_conto, ol_magaz, ol_magaz2, ol_magimp, ol_commeca, ol_subcommeca, ol_codvalu, ol_netpid";
						} 
					}
					else
					{
						if (bModRA)
						{
							OLTMPSQL = "SELECT DISTINCT movrdo.rdo_conto As ol_conto, ol_magaz, ol_magaz2, ol_magimp, CASE WHEN testrdo.to_valuta IS NULL THEN 0 ELSE testrdo.to_valuta END AS ol_codvalu, '' as ol_netpid ";
						}
						else
						{
							OLTMPSQL = "SELECT DISTINCT ol_conto, ol_magaz, ol_magaz2, ol_magimp, ol_codvalu, ol_netpid ";
						} 
					} 
				} 

				// ol_cambio is always present in the output. It carries the real rate only when
				// nSvalOpzione is 1, so rows with different rates form separate groups only in
				// that case.
				if (bModRA)
				{
					OLTMPSQL += IIf(nSvalOpzione == 1, ", CASE WHEN testrdo.to_cambio IS NULL THEN 0.0 ELSE testrdo.to_cambio END AS ol_cambio ", ", 0.0 as ol_cambio ").ToString();
				}
				else
				{
					OLTMPSQL += IIf(nSvalOpzione == 1, ", ol_cambio ", ", 0.0 as ol_cambio ").ToString();
				} 

				OLTMPSQL = (OLTMPSQL) + " FROM " + strWhere;
				dttOut = OpenRecordset(OLTMPSQL, CLE__APP.DBTIPO.DBAZI);
				// Callers can find this table by the name ORDLIST.
				dttOut.TableName = "ORDLIST";
				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, OLTMPSQL, oApp.InfoError));
			}
		}

		/// <summary>
		/// Writes into strWhereOut a FROM-clause body: tables, joins and a WHERE condition. It
		/// always returns true, and errors surface as NTSException. A zero conto, commessa,
		/// magazzino or stabilimento means no filter on that column.
		/// </summary>
		public virtual bool GetData_CreaWhere(string strDitta, string strOrdlistTipork, string strWhereOutArtico, bool bModRA, string strOrdlistProgressiviDaElab, int lConto, int lCommeca, int nMagaz, string strDatordini, string strDatordfin, string strDatconsini, string strDatconsfin, bool bGenerato, bool bConfermato, bool bCongelato, bool bEmRDA, bool bAppRDA, bool bEmRDO, int nCodStabilimento, ref string strWhereOut)
		{
			string strSQL = "";

			try
			{
				// When an explicit list of progressives is given, only company, tipork, the list,
				// non-zero supplier and stabilimento are applied. Dates, states, the article
				// filter and the other key filters are ignored.
				if (!String.IsNullOrEmpty(strOrdlistProgressiviDaElab))
				{
					strWhereOut = (bModRA ? "movrdo INNER JOIN ordlist ON movrdo.codditt = ordlist.codditt AND movrdo.rdo_progr = ordlist.ol_progr LEFT JOIN testrdo ON movrdo.codditt = testrdo.codditt AND movrdo.rdo_rdotipork = testrdo.to_rdotipork AND movrdo.rdo_rdotipork = testrdo.to_rdotipork AND movrdo.rdo_rdoanno = testrdo.to_rdoanno AND movrdo.rdo_rdoserie = testrdo.to_rdoserie AND movrdo.rdo_rdonum = testrdo.to_rdonum" : "ordlist") + " WHERE ordlist.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_tipork = " + CLN__STD.CStrSQL(strOrdlistTipork) + " AND ol_progr IN (" + ListaProgressiviSQL(strOrdlistProgressiviDaElab) + ") AND ol_conto <> 0";
					// ol_commen is compared with nCodStabilimento only when the value is non-zero,
					// both here and at the end of the general path.
					if (! (nCodStabilimento == 0))
						strWhereOut += " AND ordlist.ol_commen = " + Convert.ToString(nCodStabilimento);
					return true;
				} 

				// The movrdo join is chosen by bModRA. The WHERE text built below refers to
				// columns of every table that is included.
				strWhereOut = bModRA ? "movrdo INNER JOIN ordlist ON movrdo.codditt = ordlist.codditt AND movrdo.rdo_progr = ordlist.ol_progr LEFT JOIN testrdo ON movrdo.codditt = testrdo.codditt AND movrdo.rdo_rdotipork = testrdo.to_rdotipork AND movrdo.rdo_rdotipork = testrdo.to_rdotipork AND movrdo.rdo_rdoanno = testrdo.to_rdoanno AND movrdo.rdo_rdoserie = testrdo.to_rdoserie AND movrdo.rdo_rdonum = testrdo.to_rdonum" : "ordlist ";

				// artico is joined only when an article filter is given. TraduciWhere later
				// appends that filter to the same string.
				if (! String.IsNullOrEmpty(strWhereOutArtico))
					strWhereOut += " INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart ";

				strWhereOut += " WHERE ordlist.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ordlist.ol_tipork = " + CLN__STD.CStrSQL(strOrdlistTipork) + " AND ordlist.ol_datord BETWEEN " + CLN__STD.CDataSQL(strDatordini) + " AND " + CLN__STD.CDataSQL(strDatordfin);

				// The order-date range always applies to ordlist. The delivery-date range uses
				// movrdo.rdo_datcons in bModRA and ordlist.ol_datcons otherwise.
				if (bModRA)
				{
					strWhereOut += " AND movrdo.rdo_datcons BETWEEN " + CLN__STD.CDataSQL(strDatconsini) + " AND " + CLN__STD.CDataSQL(strDatconsfin);
				}
				else
				{
					strWhereOut += " AND ordlist.ol_datcons BETWEEN " + CLN__STD.CDataSQL(strDatconsini) + " AND " + CLN__STD.CDataSQL(strDatconsfin);
				} 

				// In bModRA a fixed ol_offreq/approval condition is used. Otherwise rows with a
				// zero supplier are excluded.
				if (bModRA)
				{
					strWhereOut += " AND ((ol_offreq = 'S' and rdo_flappr = 'S') or (ol_offreq = 'N' and ol_stato = 'Q' )) ";
				}
				else
				{
					strWhereOut += " AND ol_conto <> 0";
				} 

				// TraduciWhere appends to strWhereOut here, so the article condition follows the
				// date and state conditions already added.
				if (! String.IsNullOrEmpty(strWhereOutArtico))
                    TraduciWhere(strWhereOutArtico, ref strWhereOut);

				// The supplier filter uses the movrdo supplier in bModRA, the same column GetData
				// returns as ol_conto in that mode.
				if (bModRA)
				{
					if (lConto != 0)
						strWhereOut += " AND movrdo.rdo_conto = " + Convert.ToString(lConto);
				}
				else
				{
					if (lConto != 0)
						strWhereOut += " AND ordlist.ol_conto = " + lConto.ToString();
				} 
				// For example, lCommeca 0 adds nothing, while lCommeca 15 adds " AND
				// ordlist.ol_commeca = 15".
				if (lCommeca != 0)
					strWhereOut += " AND ordlist.ol_commeca = " + lCommeca.ToString();
				if (nMagaz != 0)
					strWhereOut += " AND ordlist.ol_magaz = " + nMagaz.ToString();

				// In bModRA the six state flags are ignored and a fixed state condition is used
				// instead.
				if (bModRA)
				{
					strWhereOut += " AND ((ol_offreq = 'S' and ol_stato = 'S') or (ol_offreq = 'N' and ol_stato = 'Q' )) ";
				}
				else
				{
					// Each false flag excludes one ol_stato value. For example, bGenerato false
					// with all other flags true adds only "<> ' '", so every other state stays
					// selectable.
					if (! bGenerato)
						strWhereOut += " AND ordlist.ol_stato <> ' '";
					if (! bConfermato)
						strWhereOut += " AND ordlist.ol_stato <> 'S'";
					if (! bCongelato)
						strWhereOut += " AND ordlist.ol_stato <> 'F'";
					if (! bEmRDA)
						strWhereOut += " AND ordlist.ol_stato <> 'P'";
					if (! bAppRDA)
						strWhereOut += " AND ordlist.ol_stato <> 'Q'";
					if (! bEmRDO)
						strWhereOut += " AND ordlist.ol_stato <> 'R'";
				} 

				// Adds the stabilimento filter for the non-list path.
				if (! (nCodStabilimento == 0))
					strWhereOut += " AND ordlist.ol_commen = " + Convert.ToString(nCodStabilimento);
				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
		}

		/// <summary>
		/// Returns true when testord holds a row with the given type, year, series and number for
		/// the company, and false otherwise.
		/// </summary>
		public virtual bool EsisteOrdine(string strDitta, string strTipoDoc, int nAnno, string strSerie, int lNumdoc)
		{
			bool functionReturnValue = false;
			System.Data.DataSet objRecordset;
			string strSQL = "";

			functionReturnValue = false;
			try
			{
				// Matches on the full key of the order document, and TOP 1 limits the read to a
				// single row.
				strSQL = "SELECT top 1 testord.td_numord FROM testord WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND td_tipork = " + CLN__STD.CStrSQL(strTipoDoc) + " AND td_anno = " + Convert.ToString(nAnno) + " AND td_serie = " + CLN__STD.CStrSQL(strSerie) + " AND td_numord = " + lNumdoc.ToString();
				objRecordset = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TEST", null);
				if (objRecordset.Tables["TEST"].Rows.Count > 0)
					functionReturnValue = true;
				// The DataSet is disposed only on the success path, after the row count has been
				// read.
				objRecordset.Dispose();
				return functionReturnValue;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, "", oApp.InfoError));
			}
		}

		/// <summary>
		/// Forwards to the full overload with nSvalOpzione 3. Any value other than 1 leaves out the
		/// ol_cambio filter.
		/// </summary>
		public virtual bool GetOrdlistPerDoc(string strDitta, string strOrdlistTipork, string strWhereOutArtico, bool bModRA, string strOrdlistProgressiviDaElab, int lConto, int lCommeca, int nMagaz, bool bRaggruppa, string strDatordini, string strDatordfin, string strDatconsini, string strDatconsfin, bool bGenerato, bool bConfermato, bool bCongelato, bool bEmRDA, bool bAppRDA, bool bEmRDO, bool bRaggrRigheComm, ref System.Data.DataRow dtrOl, bool bOrdinaperprogrRDO, ref System.Data.DataTable dttOut)
		{
			try
			{
				// dtrOl and dttOut are passed on by ref, so the caller receives whatever the full
				// overload assigns to them.
				return this.GetOrdlistPerDoc(strDitta, strOrdlistTipork, strWhereOutArtico, bModRA, strOrdlistProgressiviDaElab, lConto, lCommeca, nMagaz, bRaggruppa, strDatordini, strDatordfin, strDatconsini, strDatconsfin, bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bRaggrRigheComm, ref dtrOl, bOrdinaperprogrRDO, ref dttOut, 3);
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, "", oApp.InfoError));
			}
		}

		/// <summary>
		/// Loads into dttOut the ordlist detail rows that belong to the group described by dtrOl, a
		/// row produced by GetData in the same grouping mode. Rows are sorted by article and then
		/// delivery date.
		/// </summary>
		public virtual bool GetOrdlistPerDoc(string strDitta, string strOrdlistTipork, string strWhereOutArtico, bool bModRA, string strOrdlistProgressiviDaElab, int lConto, int lCommeca, int nMagaz, bool bRaggruppa, string strDatordini, string strDatordfin, string strDatconsini, string strDatconsfin, bool bGenerato, bool bConfermato, bool bCongelato, bool bEmRDA, bool bAppRDA, bool bEmRDO, bool bRaggrRigheComm, ref System.Data.DataRow dtrOl, bool bOrdinaperprogrRDO, ref System.Data.DataTable dttOut, int nSvalOpzione)
		{
			string strSQLBase = "";
			string strFiltro1 = "";
			string strFiltro2 = "";
			string strFiltro3 = "";
			string strOrderBy = "";
			string strSQL = "";

			try
			{
				var tmpArgs = new object[]{strDitta, strOrdlistTipork, strWhereOutArtico, bModRA, strOrdlistProgressiviDaElab, lConto, lCommeca, nMagaz, bRaggruppa, strDatordini, strDatordfin, strDatconsini, strDatconsfin, bGenerato, bConfermato, bCongelato, bEmRDA, bAppRDA, bEmRDO, bRaggrRigheComm, dtrOl, bOrdinaperprogrRDO, dttOut, nSvalOpzione};
				var tmpParams = new ArrayList(tmpArgs);
				object tmpRetValue = null;
				// If the custom hook handles the call, dtrOl and dttOut are read back from
				// positions 20 and 22 of the argument list, their indexes in tmpArgs.
				if (CLN__STD.CheckInvokeCustomFunction(CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref tmpParams, ref tmpRetValue))
				{
					dtrOl = (System.Data.DataRow) tmpParams[20];
					dttOut = (System.Data.DataTable) tmpParams[22];
					return Convert.ToBoolean(tmpRetValue);
				}

				// strFiltro2 begins with " AND", so it has to be appended after strFiltro1, which
				// has no leading connector.
				if (! bRaggruppa)
				{
					if (bModRA)
					{
						strFiltro2 = " AND movrdo.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND movrdo.rdo_progr = " + dtrOl["ol_progr"];
					}
					else
					{
						strFiltro2 = " AND ordlist.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_progr = " + dtrOl["ol_progr"];
					} 
				}
				else
				{
					// The grouping keys compared here are the same columns GetData selected with
					// DISTINCT in this mode, so each group's rows come back together.
					if (! (bRaggrRigheComm))
					{
						if (bModRA)
						{
							strFiltro2 = " AND movrdo.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND movrdo.rdo_conto = " + dtrOl["ol_conto"];
						}
						else
						{
							strFiltro2 = " AND ordlist.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_conto = " + dtrOl["ol_conto"];
						} 
						// Values from dtrOl are concatenated directly, except for ol_subcommeca,
						// which goes through CStrSQL.
						strFiltro2 = (strFiltro2) + " AND ol_magaz = " + dtrOl["ol_magaz"] + " AND ol_magaz2 = " + dtrOl["ol_magaz2"] + " AND ol_magimp = " + dtrOl["ol_magimp"] + " AND ol_commeca = " + dtrOl["ol_commeca"] + " AND ol_subcommeca = " + CLN__STD.CStrSQL(dtrOl["ol_subcommeca"]) + " AND ol_codvalu = " + dtrOl["ol_codvalu"];

						// The rate filter applies only when nSvalOpzione is 1, mirroring GetData,
						// which returns the real ol_cambio only in that case.
						if (nSvalOpzione == 1)
							strFiltro2 += " AND ol_cambio = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrOl["ol_cambio"]));
					}
					else
					{
						// In this mode dtrOl has no commessa columns. The group is narrowed by
						// lCommeca instead, and only when it is non-zero.
						if (bModRA)
						{
							strFiltro2 = " AND movrdo.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND movrdo.rdo_conto = " + dtrOl["ol_conto"];
						}
						else
						{
							strFiltro2 = " AND ordlist.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_conto = " + dtrOl["ol_conto"];
						} 
						strFiltro2 = (strFiltro2) + " AND ol_magaz = " + dtrOl["ol_magaz"] + " AND ol_magaz2 = " + dtrOl["ol_magaz2"] + " AND ol_magimp = " + dtrOl["ol_magimp"] + " AND ol_codvalu = " + dtrOl["ol_codvalu"];

						if (nSvalOpzione == 1)
							strFiltro2 += " AND ol_cambio = " + CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrOl["ol_cambio"]));

						if (! (lCommeca == 0))
							strFiltro2 += " AND ol_commeca = " + lCommeca.ToString();
					} 
				} 

				// isnull turns a NULL ol_netpid into '', so a group whose netpid is empty matches
				// rows where it is NULL or empty. This includes every bModRA group, because
				// GetData returns '' there.
				strFiltro1 = " ol_tipork = " + CLN__STD.CStrSQL(strOrdlistTipork) + " AND ol_datord BETWEEN " + CLN__STD.CDataSQL(strDatordini) + " AND " + CLN__STD.CDataSQL(strDatordfin) + " AND isnull(ol_netpid, '') = " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrOl["ol_netpid"]));

				// In bModRA the delivery date and approval condition come from movrdo, as in
				// GetData_CreaWhere.
				if (bModRA)
				{
					strFiltro1 += " AND rdo_datcons BETWEEN " + CLN__STD.CDataSQL(strDatconsini) + " AND " + CLN__STD.CDataSQL(strDatconsfin) + " AND  ((ol_offreq = 'S' and rdo_flappr = 'S') or (ol_offreq = 'N' and ol_stato = 'Q' )) ";
				}
				else
				{
					strFiltro1 += " AND ol_datcons BETWEEN " + CLN__STD.CDataSQL(strDatconsini) + " AND " + CLN__STD.CDataSQL(strDatconsfin);
				} 

				// These state conditions repeat the ones GetData_CreaWhere uses in each mode, so
				// the detail rows obey the same state rules as their groups.
				if (bModRA)
				{
					strFiltro1 += " AND ((ol_offreq = 'S' and ol_stato = 'S') or (ol_offreq = 'N' and ol_stato = 'Q' )) ";
				}
				else
				{
					if (! bGenerato)
						strFiltro1 += " AND ordlist.ol_stato <> ' '";
					if (! bConfermato)
						strFiltro1 += " AND ordlist.ol_stato <> 'S'";
					if (! bCongelato)
						strFiltro1 += " AND ordlist.ol_stato <> 'F'";
					if (! bEmRDA)
						strFiltro1 += " AND ordlist.ol_stato <> 'P'";
					if (! bAppRDA)
						strFiltro1 += " AND ordlist.ol_stato <> 'Q'";
					if (! bEmRDO)
						strFiltro1 += " AND ordlist.ol_stato <> 'R'";
				} 

				// CompareString treats a null string as equal to "", so a null article filter also
				// takes this branch, which has no artico join.
				if (Operators.CompareString(strWhereOutArtico, "", false) == 0)
				{
					if (bModRA)
					{
						strSQLBase = "SELECT ordlist.*, rdo_progr, rdo_conto, rdo_datcons, rdo_prezzo, rdo_prezvalc, rdo_scont1, rdo_scont2, rdo_scont3, rdo_scont4, rdo_scont5, rdo_scont6, rdo_note, rdo_flprznet FROM movrdo INNER JOIN ordlist ON movrdo.codditt = ordlist.codditt AND movrdo.rdo_progr = ordlist.ol_progr";
					}
					else
					{
						strSQLBase = "SELECT * FROM ordlist";
					} 
					strFiltro3 = "";
				}
				else
				{
					if (bModRA)
					{
						strSQLBase = "SELECT ordlist.*, rdo_progr, rdo_conto, rdo_datcons, rdo_prezzo, rdo_prezvalc, rdo_scont1, rdo_scont2, rdo_scont3, rdo_scont4, rdo_scont5, rdo_scont6, rdo_note, rdo_flprznet FROM (movrdo INNER JOIN ordlist ON movrdo.codditt = ordlist.codditt AND movrdo.rdo_progr = ordlist.ol_progr) INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart";
					}
					else
					{
						strSQLBase = "SELECT * FROM ordlist INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart";
					} 
                    // strFiltro3 starts empty and receives the translated article filter. It is
                    // appended last, after strFiltro2.
                    if (!String.IsNullOrEmpty(strWhereOutArtico))
                        TraduciWhere(strWhereOutArtico, ref strFiltro3);
				} 

				// bOrdinaperprogrRDO puts ol_progr first in the sort order, which is only possible
				// in bModRA.
				if (bModRA)
				{
					if (! bOrdinaperprogrRDO)
					{
						strOrderBy = " ORDER BY ol_codart, rdo_datcons";
					}
					else
					{
						strOrderBy = " ORDER BY ol_progr, ol_codart, rdo_datcons";
					} 
				}
				else
				{
					strOrderBy = " ORDER BY ol_codart, ol_datcons";
				} 

				// The progressive list goes through ListaProgressiviSQL, as in GetData_CreaWhere,
				// before the ORDER BY is added.
				strSQL = strSQLBase + " WHERE " + strFiltro1 + strFiltro2 + strFiltro3;
				if (! (Operators.CompareString(strOrdlistProgressiviDaElab, "", false) == 0))
					strSQL += " AND ol_progr IN (" + ListaProgressiviSQL(strOrdlistProgressiviDaElab) + ")";
				strSQL += strOrderBy;
				dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);
				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
		}

		/// <summary>
		/// Loads into dttOutY the ordlist rows whose ol_olprogr is lOlProgr, with article
		/// size-table data added. It also loads the zzattivit and zzassris rows for that
		/// progressive into the other two tables.
		/// </summary>
		public virtual bool GetOrdlistY(string strDitta, int lOlProgr, ref System.Data.DataTable dttOutY, ref System.Data.DataTable dttOutAtt, ref System.Data.DataTable dttOutAss)
		{
			System.Data.DataTable ttrsTabtagl;
			System.Data.DataTable dttRecordset;
			string strSQL = "";

			dttRecordset = new System.Data.DataTable();
			ttrsTabtagl = new System.Data.DataTable();
			try
			{
				// The xxo_ columns start as placeholders and are filled in per row below. The
				// INNER JOIN with artico drops rows whose article is missing.
				strSQL = " SELECT ordlist.*, ar_codtagl as xxo_codtagl, 0 as xxo_tcindtaglf, ' ' as xxo_tctagliaf  FROM ordlist INNER JOIN artico ON ordlist.codditt = artico.codditt AND ordlist.ol_codart = artico.ar_codart  WHERE ordlist.codditt  =" + CLN__STD.CStrSQL(strDitta) + " AND ol_olprogr = " + lOlProgr.ToString();
				dttOutY = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);

				foreach (System.Data.DataRow xttmpY in dttOutY.Rows)
				{
					// Only the first ordlisttc row for each ordlist progressive is examined. Rows
					// without one keep their placeholder values.
					strSQL = " SELECT * FROM ordlisttc WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ol_progr = " + Convert.ToString(CLN__STD.NTSCInt(xttmpY["ol_progr"]));
					dttRecordset = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);
					if (dttRecordset.Rows.Count > 0)
					{
						System.Data.DataRow dr;
						dr = dttRecordset.Rows[0];
						int i;
						int nTagIndex;

						// nTagIndex is the position of the first non-zero quantity among
						// ol_quant01 to ol_quant24. For example, zero in 01 and 02 but 4 in 03
						// gives 3, and all zero leaves it at 0.
						nTagIndex = 0;
						i = CLN__STD.NTSCInt(dr["ol_progr"]);
						if (CLN__STD.NTSCDec(dr["ol_quant01"]) != 0)
							nTagIndex = 1;
						else if (CLN__STD.NTSCDec(dr["ol_quant02"]) != 0)
							nTagIndex = 2;
						else if (CLN__STD.NTSCDec(dr["ol_quant03"]) != 0)
							nTagIndex = 3;
						else if (CLN__STD.NTSCDec(dr["ol_quant04"]) != 0)
							nTagIndex = 4;
						else if (CLN__STD.NTSCDec(dr["ol_quant05"]) != 0)
							nTagIndex = 5;
						else if (CLN__STD.NTSCDec(dr["ol_quant06"]) != 0)
							nTagIndex = 6;
						else if (CLN__STD.NTSCDec(dr["ol_quant07"]) != 0)
							nTagIndex = 7;
						else if (CLN__STD.NTSCDec(dr["ol_quant08"]) != 0)
							nTagIndex = 8;
						else if (CLN__STD.NTSCDec(dr["ol_quant09"]) != 0)
							nTagIndex = 9;
						else if (CLN__STD.NTSCDec(dr["ol_quant10"]) != 0)
							nTagIndex = 10;
						else if (CLN__STD.NTSCDec(dr["ol_quant11"]) != 0)
							nTagIndex = 11;
						else if (CLN__STD.NTSCDec(dr["ol_quant12"]) != 0)
							nTagIndex = 12;
						else if (CLN__STD.NTSCDec(dr["ol_quant13"]) != 0)
							nTagIndex = 13;
						else if (CLN__STD.NTSCDec(dr["ol_quant14"]) != 0)
							nTagIndex = 14;
						else if (CLN__STD.NTSCDec(dr["ol_quant15"]) != 0)
							nTagIndex = 15;
						else if (CLN__STD.NTSCDec(dr["ol_quant16"]) != 0)
							nTagIndex = 16;
						else if (CLN__STD.NTSCDec(dr["ol_quant17"]) != 0)
							nTagIndex = 17;
						else if (CLN__STD.NTSCDec(dr["ol_quant18"]) != 0)
							nTagIndex = 18;
						else if (CLN__STD.NTSCDec(dr["ol_quant19"]) != 0)
							nTagIndex = 19;
						else if (CLN__STD.NTSCDec(dr["ol_quant20"]) != 0)
							nTagIndex = 20;
						else if (CLN__STD.NTSCDec(dr["ol_quant21"]) != 0)
							nTagIndex = 21;
						else if (CLN__STD.NTSCDec(dr["ol_quant22"]) != 0)
							nTagIndex = 22;
						else if (CLN__STD.NTSCDec(dr["ol_quant23"]) != 0)
							nTagIndex = 23;
						else if (CLN__STD.NTSCDec(dr["ol_quant24"]) != 0)
							nTagIndex = 24;

						// When every quantity is zero, the row's own ol_tcindtagl is used instead.
						xttmpY["xxo_tcindtaglf"] = CLN__STD.NTSCInt(IIf(nTagIndex == 0, xttmpY["ol_tcindtagl"], nTagIndex));

						string strDescr = "";
						// Reads the TABTAGL entry for the article's size code into ttrsTabtagl.
						// Its first row is read on the next line.
						this.ValCodiceDb(CLN__STD.NTSCInt(xttmpY["xxo_codtagl"]).ToString(), strDitta, "TABTAGL", "N", ref strDescr, ref ttrsTabtagl);
						// The column name is tb_dest plus the index padded to two digits, so index
						// 3 reads tb_dest03. The value is uppercased and trimmed.
						xttmpY["xxo_tctagliaf"] = CLN__STD.NTSCStr(ttrsTabtagl.Rows[0]["tb_dest" + xttmpY["xxo_tcindtaglf"].ToString().PadLeft(2, '0')]).ToUpper().Trim();
						// Accepting the changes makes the computed columns count as unchanged, so
						// they are not later seen as pending edits.
						xttmpY.AcceptChanges();
					} 

				}

				// The activity and resource tables are read once for lOlProgr itself, not for each
				// row found above.
				strSQL = "SELECT * FROM zzattivit WHERE codditt  =" + CLN__STD.CStrSQL(strDitta) + " AND at_progr = " + lOlProgr.ToString();
				dttOutAtt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);
				strSQL = "SELECT * FROM zzassris WHERE codditt  =" + CLN__STD.CStrSQL(strDitta) + " AND as_progr = " + lOlProgr.ToString();
				dttOutAss = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);

				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
		}

		/// <summary>
		/// Turns a comma-separated list of integers into SQL IN-list text. For example, "12, 7,30"
		/// becomes "12, 7, 30". An empty entry, non-numeric text or a value outside int range makes
		/// int.Parse throw.
		/// </summary>
		private static string ListaProgressiviSQL(string strLista)
		{
			// A null strLista would throw here. Both callers check for an empty list before
			// calling.
			string[] parti = strLista.Split(',');
			string[] valori = new string[parti.Length];
			// Parsing and reformatting with the invariant culture means only canonical integer
			// digits reach the SQL text.
			for (int n = 0; n < parti.Length; n++)
				valori[n] = int.Parse(parti[n].Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture);
			return String.Join(", ", valori);
		}

		/// <summary>
		/// Returns every ordlisttc row for the company and progressive. An empty table means there
		/// are none.
		/// </summary>
		public virtual bool GetOrdlistTc(string strDitta, int lOlProgr, ref System.Data.DataTable dttOut)
		{
			string strSQL = "";

			try
			{
				strSQL = "SELECT * FROM ordlisttc WHERE codditt  =" + CLN__STD.CStrSQL(strDitta) + " AND ol_progr = " + lOlProgr.ToString();
				dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI);

				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
		}

		/// <summary>
		/// Copies the order references of each row in dttTTOLTOMO into the at_su columns of attivit
		/// and zzattivit rows linked by at_suolprogr. It resets at_suolprogr to 0 in the updated
		/// rows.
		/// </summary>
		public virtual bool AggAttivitColonneSu(string strDitta, ref System.Data.DataTable dttTTOLTOMO)
		{
			int nInstId;
			string strSQL = "";

			nInstId = 0;
			try
			{
				// One instance id separates this call's rows in the TTOLTOMO work table.
				// ResetTblInstId is called before the inserts and again after the updates,
				// bracketing the rows under that id.
				nInstId = this.GetTblInstId("TTOLTOMO", false);
				this.ResetTblInstId("TTOLTOMO", false, nInstId);

				// Each input row becomes one TTOLTOMO row through its own INSERT, carrying
				// ol_progr and the target order's type, year, series, number and line.
				foreach (System.Data.DataRow xttmpTTOLTOMO in dttTTOLTOMO.Rows)
				{
					strSQL = "INSERT INTO TTOLTOMO (codditt, instid, tt_olprogr, tt_motipork, tt_moanno, tt_moserie, tt_monumord, tt_moriga) VALUES (" + CLN__STD.CStrSQL(strDitta) + ", " + Convert.ToString(nInstId) + ", " + Convert.ToString(CLN__STD.NTSCInt(xttmpTTOLTOMO["ol_progr"])) + ", " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(xttmpTTOLTOMO["ol_ortipork"])) + ", " + Convert.ToString(CLN__STD.NTSCInt(xttmpTTOLTOMO["ol_oranno"])) + ", " + CLN__STD.CStrSQL(CLN__STD.NTSCStr(xttmpTTOLTOMO["ol_orserie"])) + ", " + Convert.ToString(CLN__STD.NTSCInt(xttmpTTOLTOMO["ol_ornum"])) + ", " + Convert.ToString(CLN__STD.NTSCInt(xttmpTTOLTOMO["ol_orriga"])) + ")";
					Execute(strSQL, CLE__APP.DBTIPO.DBAZI);
				}

				// The join is on at_suolprogr = tt_olprogr. Once a row is updated, its
				// at_suolprogr becomes 0, so running the call again with the same progressives
				// does not match it again.
				strSQL = "UPDATE attivit " + " SET at_sunumord = tt_monumord, at_suriga = tt_moriga, at_sutipork = tt_motipork, at_suserie = tt_moserie, at_suanno = tt_moanno, at_suolprogr = 0 " + "FROM attivit INNER JOIN TTOLTOMO ON attivit.codditt = TTOLTOMO.codditt AND attivit.at_suolprogr = TTOLTOMO.tt_olprogr " + " WHERE TTOLTOMO.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + Convert.ToString(nInstId);
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI);

				// The same update is applied to zzattivit, keyed the same way.
				strSQL = "UPDATE zzattivit " + " SET at_sunumord = tt_monumord, at_suriga = tt_moriga, at_sutipork = tt_motipork, at_suserie = tt_moserie, at_suanno = tt_moanno, at_suolprogr = 0 " + "FROM zzattivit INNER JOIN TTOLTOMO ON zzattivit.codditt = TTOLTOMO.codditt AND zzattivit.at_suolprogr = TTOLTOMO.tt_olprogr " + " WHERE TTOLTOMO.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + Convert.ToString(nInstId);
				Execute(strSQL, CLE__APP.DBTIPO.DBAZI);

				// Called only on the success path, after both updates have used the inserted rows.
				this.ResetTblInstId("TTOLTOMO", false, nInstId);

				return true;
			}
			catch (Exception Err)
			{
				object argerr = this;
				throw new NTSException(CLN__STD.GestError(Err, ref argerr, strSQL, oApp.InfoError));
			}
		}

	} // Fine Classe

} // Fine Namespace
