/*
 * Reads and maintains lot records in analotti and the per-lot field values in vallotti, using
 * OpenRecordset for reads and Execute for writes inherited from CLD__BASE. Every statement is
 * built by string concatenation, with text values passed through CLN__STD.CStrSQL. ImportaDati
 * seeds a lot's vallotti rows from the campqua and compqua templates, ApriVall loads those rows
 * into a "VALLOTTI" table, and SalvaVall writes edited rows of that table back one UPDATE at a
 * time. DeleteAnalotti removes lots that no other listed table still references, then prunes the
 * tables that depend on analotti. Apart from CheckCodart, which returns false, failures are
 * rethrown as NTSException built by CLN__STD.GestError.
 */
using System;
using System.Collections;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using SytaVan;
using System.Reflection;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	[CLSCompliant(false)]public class CLDMGANLO 	: CLD__BASE
	{
		
		public CLDMGANLO() : base()
		{
		}
		
		/// <summary>
		/// Returns the matching artico descriptions through dttTmp. True only means the query ran,
		/// so callers must test dttTmp.Rows.Count to know whether the article exists. Unlike the
		/// other methods, a failure returns false instead of throwing, and dttTmp is then left as
		/// the caller passed it.
		/// </summary>
		public virtual bool CheckCodart(string strDitta, string strCodart, ref DataTable dttTmp)
		{
			bool functionReturnValue = false;
			string strSql = "";
			try
			{
				strSql = "SELECT ar_descr FROM artico " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND ar_codart = " + CLN__STD.CStrSQL(strCodart);
				dttTmp = OpenRecordset(strSql);

				return true;
			}
			catch (Exception ex)
			{
				
				functionReturnValue = false;
			}
			return functionReturnValue;
		}
		
		public virtual bool CheckEsistenzaDati(string strDitta, string strCodart, int lLotto)
		{
			try
			{
				// Passing an empty strLottox means only the numeric lot filter can apply, and none
				// at all when lLotto is 0.
				return CheckEsistenzaDati(strDitta, strCodart, lLotto, "");
			}
			catch (Exception ex)
			{
				// GestError receives an empty query text here because the SQL is built inside the
				// overload.
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}
		}
		
		public virtual bool CheckEsistenzaDati(string strDitta, string strCodart, int lLotto, string strLottox)
		{
			bool functionReturnValue = false;
			string strSql = "";
			DataTable dttTmp = new DataTable();
			try
			{

				object objResult = default(object);
				ArrayList paramArray = new ArrayList(new object[] {strDitta, strCodart, lLotto, strLottox});
				// The four arguments are packed in signature order. If CustomClass handles this
				// method, its result is converted to bool and returned, and the query below is
				// never run.
				if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref paramArray, ref objResult))
				{
					functionReturnValue = Conversions.ToBoolean(objResult);
					return functionReturnValue;
				}

				strSql = "SELECT alo_codart FROM analotti " + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
				         " AND alo_codart = " + CLN__STD.CStrSQL(strCodart);
				// A zero lLotto adds no lot filter, so for example ("X", "A1", 0, "") matches any
				// lot of article A1.
				if (lLotto != 0)
				{
					strSql = strSql + " AND alo_lotto = " + Conversions.ToString(lLotto);
				}
				// The trimmed value decides whether the filter is added, but the untrimmed value
				// is what gets quoted into the query. A null strLottox fails at Trim and comes
				// back as NTSException.
				if (Operators.CompareString(strLottox.Trim(), "", false) != 0)
				{
					strSql = strSql + " AND alo_lottox = " + CLN__STD.CStrSQL(strLottox);
				}

				dttTmp = OpenRecordset(strSql);

				// The result is true when at least one analotti row matches. The fetched table is
				// cleared on both paths because only the row count matters.
				if (dttTmp.Rows.Count == 0)
				{
					dttTmp.Clear();
					return false;
				}

				dttTmp.Clear();

				return true;
			}
			catch (Exception ex)
			{
				
				// Any exception is raised as a handled error.
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
			return functionReturnValue;
		}
		
		/// <summary>
		/// Loads the lots of one article into table "ANALOTTI" of dsOut. xx_codpqua and xx_codlotx
		/// carry the descriptions from TABPQUA and tablotx. The left joins keep lots whose codes
		/// have no entry in those tables, and those lots then get null descriptions.
		/// </summary>
		public virtual bool GetData(string strDitta, string strCodart, int lLotto, ref DataSet dsOut)
		{
			string strSql = "";
			try
			{
				strSql = "SELECT analotti.*, tb_despqua AS xx_codpqua, tb_deslotx as xx_codlotx FROM analotti " + " LEFT JOIN TABPQUA " + " ON TABPQUA.codditt = analotti.codditt " + " AND tb_codpqua = alo_codpqua " + 
				         " LEFT JOIN tablotx " + " ON tablotx.codditt = analotti.codditt " + " AND tablotx.tb_codlotx = analotti.alo_codlotx " + 
				         " WHERE analotti.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND alo_codart = " + CLN__STD.CStrSQL(strCodart);
				// A zero lLotto returns every lot of the article, ordered by alo_lottox.
				if (lLotto != 0)
				{
					strSql = strSql + " AND alo_lotto = " + lLotto.ToString();
				}
				strSql = strSql + " ORDER BY analotti.codditt, alo_codart, alo_lottox";
				dsOut = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "ANALOTTI", null);
				return true;

			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
		
		/// <summary>
		/// Proposes the next lot number for an article as the highest alo_lotto plus one. Gaps are
		/// not reused: with lots 1, 2 and 5 it returns 6.
		/// </summary>
		public virtual int ProgressivoLottoPerArticolo(string strDitta, string strCodart)
		{
			DataTable dttTmp = new DataTable();
			int lRetValue = 1;
			string strSql = "";
			try
			{
				//-------------------------------------------------------------------
				//Cerco il primo progressivo del lotto
				//---------------------------------------------------------------
				strSql = "SELECT Max(alo_lotto) As Lotto FROM analotti WHERE " + " codditt = " + CLN__STD.CStrSQL(strDitta) + 
				         " AND alo_codart = " + CLN__STD.CStrSQL(strCodart);
				// MAX without GROUP BY yields one row even when the article has no lots. The
				// result then depends on how NTSCInt converts the null value. The initial value of
				// 1 covers only the case where no row comes back at all.
				dttTmp = OpenRecordset(strSql);
				//--------------------------------------------
				if (dttTmp.Rows.Count > 0)
				{
					lRetValue = CLN__STD.NTSCInt(dttTmp.Rows[0]["Lotto"]) + 1;
				}

				dttTmp.Clear();

				return lRetValue;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
		
		/// <summary>
		/// Fetches at most one campqua row for the template code. True only means the query ran, so
		/// existence is judged from dttOut.Rows.Count.
		/// </summary>
		public virtual bool VerificaCampqua(string strDitta, int lCodpqua, ref DataTable dttOut)
		{
			string strSql = "";
			try
			{
				strSql = "SELECT TOP 1 ct_codpqua FROM campqua WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
				         " AND ct_codpqua = " + CLN__STD.NTSCInt(lCodpqua) + " ORDER BY ct_codpqua, ct_ncampo";
				
				dttOut = OpenRecordset(strSql);
				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, oApp.InfoError, "", false));
			}
		}

		
		/// <summary>
		/// Removes every vallotti value of one lot. The result is true whatever the number of
		/// deleted rows, including none.
		/// </summary>
		public virtual bool CancellaVallotti(string strDitta, string strCodart, int lLotto)
		{
			string strSql = "";
			try
			{
				strSql = "DELETE FROM vallotti  WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
				         " AND alv_codart = " + CLN__STD.CStrSQL(strCodart) + " AND alv_lotto = " + Conversions.ToString(lLotto);
				this.Execute(strSql);

				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
		
		/// <summary>
		/// Existence probe for a lot's vallotti values: dttOut holds one row or none, and the
		/// return value does not tell which.
		/// </summary>
		public virtual bool CheckVallotti(string strDitta, string strArt, int lLotto, ref DataTable dttOut)
		{
			string strSql = "";
			try
			{
				strSql = "SELECT TOP 1 alv_codart FROM vallotti WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
				         " AND alv_codart = " + CLN__STD.CStrSQL(strArt) + " AND alv_lotto = " + Conversions.ToString(lLotto) + 
				         " ORDER BY alv_codart, alv_lotto";
				dttOut = OpenRecordset(strSql);
				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}

		}
		
		/// <summary>
		/// Creates the vallotti rows of one lot from template nValoCodpqua, in three INSERT ...
		/// SELECT passes. Each pass skips fields the lot already has, so existing values survive a
		/// repeated call.
		/// </summary>
		public virtual bool ImportaDati(string strDitta, string strValoCodart, int lValoLotto, int nValoCodpqua)
		{
			string strSql = "";
			DataTable dttTmp = new DataTable();
			DataTable dttCampna = new DataTable();
			int nValue = 0;
			int i = 0;
			try
			{
				// This first pass covers fields that have list values in compqua. It seeds
				// alv_valcombo with the value of the lowest vt_item for that field.
				strSql = "INSERT INTO " + 
				         "vallotti (codditt, alv_codart, alv_lotto, alv_ncampo, alv_valdouble, alv_valdata, alv_valtext, alv_valcombo, alv_tipcamp, alv_codpqua, alv_descamp, alv_desval) " +
				         "SELECT " + 
				         CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(strValoCodart) + ", " + Conversions.ToString(lValoLotto) + ", ct_ncampo, 0, NULL, NULL, vt_valore, ct_tipcamp, ct_codpqua, ct_descamp, NULL FROM campqua INNER JOIN compqua ON (campqua.ct_codpqua = compqua.vt_codpqua) AND (campqua.codditt = compqua.codditt) AND (campqua.ct_ncampo = compqua.vt_ncampo) WHERE campqua.codditt = " + 
				         CLN__STD.CStrSQL(strDitta) + " AND campqua.ct_codpqua = " + Conversions.ToString(nValoCodpqua) + " AND vt_item = (SELECT MIN(vt_item) FROM compqua AS c1 " + 
				         "WHERE c1.vt_codpqua = compqua.vt_codpqua " + "\t            \tAND c1.vt_ncampo = compqua.vt_ncampo)" + 
				         " AND NOT EXISTS (SELECT codditt FROM " + "vallotti " + "WHERE vallotti.codditt = campqua.codditt " + 
				         "AND alv_ncampo = ct_ncampo AND alv_codpqua = ct_codpqua " + "AND alv_codart = " + CLN__STD.CStrSQL(strValoCodart) + 
				         " AND alv_lotto = " + Conversions.ToString(lValoLotto) + ")";
				
				nValue = Execute(strSql);

				// This pass must run after the first one. Fields given a list value above are then
				// excluded by NOT EXISTS, and only the remaining campqua fields get ' ' as their
				// combo value. In the reverse order, every field would receive ' '.
				strSql = "INSERT INTO " + 
				         "vallotti (codditt, alv_codart, alv_lotto, alv_ncampo, alv_valdouble, alv_valdata, alv_valtext, alv_valcombo, alv_tipcamp, alv_codpqua, alv_descamp, alv_desval) " +
				         "SELECT " + 
				         CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(strValoCodart) + ", " + Conversions.ToString(lValoLotto) + ", ct_ncampo, 0, NULL, NULL, ' ', ct_tipcamp, ct_codpqua, ct_descamp, NULL FROM campqua  WHERE campqua.codditt = " + 
				         CLN__STD.CStrSQL(strDitta) + " AND campqua.ct_codpqua = " + Conversions.ToString(nValoCodpqua) + 
				         " AND NOT EXISTS (SELECT codditt FROM " + "vallotti " + "WHERE vallotti.codditt = campqua.codditt " + 
				         "AND alv_ncampo = ct_ncampo AND alv_codpqua = ct_codpqua " + "AND alv_codart = " + CLN__STD.CStrSQL(strValoCodart) + 
				         " AND alv_lotto = " + Conversions.ToString(lValoLotto) + ")";
				nValue = nValue + Execute(strSql);
				
				// nValue adds up the rows inserted by both passes. When nothing was inserted, the
				// description pass is skipped.
				if (nValue > 0)
				{
					//--------------------------
					//inserisco la desc dalla descrizione multipla
					//--------------------------
					strSql = "SELECT * FROM " + "vallotti WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
					         " AND alv_codart = " + CLN__STD.CStrSQL(strValoCodart) + " AND " + "alv_lotto = " + Conversions.ToString(lValoLotto) + 
					         " AND alv_tipcamp = 20" + 
					         " AND alv_desval IS NULL " + " ORDER BY alv_codart, alv_lotto, alv_ncampo";
					// Only rows with alv_tipcamp 20 and no alv_desval yet are read, one per field
					// in alv_ncampo order.
					dttCampna = OpenRecordset(strSql);
					i = 0;
					while (i <= (dttCampna.Rows.Count - 1))
					{

						strSql = "SELECT TOP 1 vt_valore, vt_desval FROM " + "compqua WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + 
						         " AND vt_codpqua = " + Conversions.ToString(CLN__STD.NTSCInt(dttCampna.Rows[i]["alv_codpqua"])) + " AND " + 
						         "vt_ncampo = " + Conversions.ToString(CLN__STD.NTSCInt(dttCampna.Rows[i]["alv_ncampo"])) + " ORDER BY " + 
						         "vt_codpqua, vt_ncampo, vt_item";
						// For each such row, the first compqua entry by vt_item supplies both
						// alv_valcombo and alv_desval. A field with no compqua entry keeps a null
						// alv_desval.
						dttTmp = OpenRecordset(strSql);
						if (dttTmp.Rows.Count > 0)
						{
							strSql = "UPDATE " + "vallotti SET alv_valcombo = " + CLN__STD.CStrSQL(dttTmp.Rows[0]["vt_valore"]) + 
							         ", alv_desval = " + CLN__STD.CStrSQL(dttTmp.Rows[0]["vt_desval"]) + " WHERE " + 
							         "codditt = " + CLN__STD.CStrSQL(strDitta) + " AND alv_codart = " + 
							         CLN__STD.CStrSQL(dttCampna.Rows[i]["alv_codart"]) + " AND alv_lotto = " + 
							         Conversions.ToString(CLN__STD.NTSCInt(dttCampna.Rows[i]["alv_lotto"])) + " AND alv_ncampo = " + 
							         Conversions.ToString(CLN__STD.NTSCInt(dttCampna.Rows[i]["alv_ncampo"]));
							Execute(strSql);
						}
						i = i + 1;
					}
					
				}

				// The rows added by this last pass are not counted in nValue, so they never reach
				// the description pass above.
				strSql = "INSERT INTO " + 
				         "vallotti (codditt, alv_codart, alv_lotto, alv_ncampo, alv_valdouble, alv_valdata, alv_valtext, alv_valcombo, alv_tipcamp, alv_codpqua, alv_descamp, alv_desval) " +
				         "SELECT " + 
				         CLN__STD.CStrSQL(strDitta) + ", " + CLN__STD.CStrSQL(strValoCodart) + ", " + Conversions.ToString(lValoLotto) + ", ct_ncampo, 0, NULL, NULL, ' ', ct_tipcamp, ct_codpqua, ct_descamp, NULL FROM campqua LEFT OUTER JOIN compqua ON (campqua.codditt = compqua.codditt) AND (campqua.ct_codpqua = compqua.vt_codpqua) AND (campqua.ct_ncampo = compqua.vt_ncampo) WHERE campqua.codditt = " + 
				         CLN__STD.CStrSQL(strDitta) + " AND campqua.ct_codpqua = " + Conversions.ToString(nValoCodpqua) + 
				         " AND compqua.vt_codpqua Is Null AND compqua.vt_ncampo Is Null AND NOT EXISTS (SELECT codditt FROM " + 
				         "vallotti " + "WHERE vallotti.codditt = campqua.codditt AND alv_ncampo = ct_ncampo AND alv_codpqua = ct_codpqua)";
				Execute(strSql);

				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
			
		}
		
		/// <summary>
		/// Loads all vallotti rows of one lot into table "VALLOTTI" of dsOut, in field order.
		/// xx_valore is an empty text column. xx_combo joins alv_valcombo and the field number in
		/// the same form as the cod column of CaricaCombo: value "A" on field 3 gives "A.3".
		/// </summary>
		public virtual bool ApriVall(string strDitta, string strValoCodart, int lValoLotto, ref DataSet dsOut)
		{
			string strSql = "";
			try
			{
				strSql = "SELECT vallotti.*, CAST('' AS Text) AS xx_valore, alv_valcombo + '.' + cast(alv_ncampo as varchar(9)) as xx_combo  FROM vallotti " + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND alv_codart = " + CLN__STD.CStrSQL(strValoCodart) + " AND alv_lotto = " + Conversions.ToString(lValoLotto) + " ORDER BY alv_codart, alv_lotto, alv_ncampo";
				dsOut = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "VALLOTTI", null);
				return true;

			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
		
		/// <summary>
		/// Writes back only the rows of "VALLOTTI" in the ModifiedCurrent state, so added and
		/// deleted rows are ignored. Each row becomes one UPDATE whose SET list comes from
		/// GetQueryUpdate with the "alv_" prefix. The row is keyed on codditt, alv_codart,
		/// alv_lotto and alv_ncampo. A DataSet without a "VALLOTTI" table fails and comes back as
		/// NTSException.
		/// </summary>
		public virtual bool SalvaVall(ref DataSet ds)
		{
			DataRow[] dtrModifiche;
			int i;
			string strSql = "";
			try
			{
				dtrModifiche = ds.Tables["VALLOTTI"].Select("", "", DataViewRowState.ModifiedCurrent);
				int nTmp = 0;
				int nTmpFinale = dtrModifiche.Length - 1;
				for (int i2 = nTmp; i2 <= nTmpFinale; i2++)
				{
					i = i2;
					DataTable dttVallotti = ds.Tables["VALLOTTI"];
					strSql = "UPDATE vallotti SET " + GetQueryUpdate(dttVallotti, dtrModifiche[i], "alv_", "") + " WHERE codditt = " + CLN__STD.CStrSQL(dtrModifiche[i]["codditt"]) + " AND alv_codart = " + CLN__STD.CStrSQL(dtrModifiche[i]["alv_codart"]) + " AND alv_lotto = " + Conversions.ToString(CLN__STD.NTSCInt(dtrModifiche[i]["alv_lotto"])) + " AND alv_ncampo = " + Conversions.ToString(CLN__STD.NTSCInt(dtrModifiche[i]["alv_ncampo"]));
					Execute(strSql);
				}

				return true;

			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
		
		/// <summary>
		/// Builds the list entries of a template as cod, which is vt_valore plus '.' plus the field
		/// number, and val, which is the description. A zero nCampo returns the entries of every
		/// field of the template.
		/// </summary>
		public virtual bool CaricaCombo(string strDitta, int nValoCodpqua, int nCampo, ref DataTable dttOut)
		{
			string strSql = "";
			try
			{
				strSql = "SELECT vt_valore + '.' + cast(vt_ncampo as varchar(9)) AS cod, vt_desval AS val FROM compqua " + 
				         "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND " + "vt_codpqua = " + Conversions.ToString(nValoCodpqua);
				if (nCampo != 0)
				{
					strSql = strSql + " AND vt_ncampo = " + Conversions.ToString(nCampo);
				}

				// Entries whose value or description equals a single space are left out, which
				// drops the ' ' placeholders that ImportaDati writes.
				strSql = strSql + " AND vt_valore <> ' ' AND vt_desval <> ' ' " + " ORDER BY vt_codpqua, vt_ncampo, vt_item";
				dttOut = OpenRecordset(strSql);

				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}

		}
		
		/// <summary>
		/// Deletes every unreferenced lot of strDitta. The deleted-row count is discarded.
		/// </summary>
		public virtual bool DeleteAnalotti(string strDitta)
		{
			try
			{
				int nRecDeleted = 0;
				return DeleteAnalotti(strDitta, "", 0, ref nRecDeleted);
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, "", this.oApp.InfoError, "", false));
			}

		}
		
		public virtual bool DeleteAnalotti(string strDitta, string strCodart, int lLotto, ref int nRecDeleted)
		{
			string strSql = "";
			string strWhere = "";
			int i;
			try
			{

				object objResult = default(object);
				ArrayList paramArray = new ArrayList(new object[] {strDitta, strCodart, lLotto, nRecDeleted});
				// The count is read back from slot 3 of the list, so a custom function reports its
				// deleted rows by changing that element.
				if (CLN__STD.CheckInvokeCustomFunction(this.CustomClass, this, System.Reflection.MethodBase.GetCurrentMethod(), ref paramArray, ref objResult))
				{
					nRecDeleted = CLN__STD.NTSCInt(paramArray[3]);
					return Conversions.ToBoolean(objResult);
				}

				// With an empty strCodart the deletion covers the whole strDitta, and lLotto is
				// then ignored. The xx_ prefix lets one filter be reused: Replace turns it into
				// alo_ for analotti and alv_ for vallotti. For example, article A1 with lot 7
				// gives " AND alo_codart = <quoted A1> AND alo_lotto = 7".
				if (Operators.CompareString(strCodart, "", false) != 0)
				{
					strWhere = " AND xx_codart = " + CLN__STD.CStrSQL(strCodart) + " AND xx_lotto = " + Conversions.ToString(lLotto);
				}

				// A lot is deleted only when none of the UNIONed tables has a row with the same
				// codditt, article and lot. lotcpro and lotcprotc rows count only while the sum of
				// their quantity columns is non-zero.
				strSql = "DELETE FROM analotti " + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + strWhere.Replace("xx_", "alo_") + " AND not exists ( " + "SELECT top 1 codditt FROM movmag WHERE " + "codditt = analotti.codditt AND " + "mm_codart = analotti.alo_codart AND " + "mm_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movprb WHERE " + "codditt = analotti.codditt AND " + "mm_codart = analotti.alo_codart AND " + "mm_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movord WHERE " + "codditt = analotti.codditt AND " + "mo_codart = analotti.alo_codart AND " + "mo_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM ordlist WHERE " + "codditt = analotti.codditt AND " + "ol_codart = analotti.alo_codart AND " + "ol_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM lotcdef WHERE " + "codditt = analotti.codditt AND " + "ld_codart = analotti.alo_codart AND " + "ld_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM listsar WHERE " + "codditt = analotti.codditt AND " + "lsa_codart = analotti.alo_codart AND " + "lsa_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM listprod WHERE " + "codditt = analotti.codditt AND " + "lp_codart = analotti.alo_codart AND " + "lp_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM lotcdefo WHERE " + "codditt = analotti.codditt AND " + "ld_codart = analotti.alo_codart AND " + "ld_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM lotcdeftc WHERE " + "codditt = analotti.codditt AND " + "adt_codart = analotti.alo_codart AND " + "adt_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM lotcdeftco WHERE " + "codditt = analotti.codditt AND " + "adt_codart = analotti.alo_codart AND " + "adt_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM lotcpro WHERE " + "codditt = analotti.codditt AND " + "lp_codart = analotti.alo_codart AND " + "lp_lotto = analotti.alo_lotto " + 
							"AND (lp_esist + lp_qtalif + lp_vqtalif + lp_giaini + lp_vgiaini + lp_prenot + lp_ordin + lp_impeg + lp_vprenot + lp_vordin + lp_vimpeg) <> 0 " + "UNION SELECT top 1 codditt FROM lotcprotc WHERE " + "codditt = analotti.codditt AND " + "apt_codart = analotti.alo_codart AND " + "apt_lotto = analotti.alo_lotto " + 
							"AND (";
				// Appends the sum apt_esistNN + apt_prenotNN + apt_ordinNN + apt_impegNN for NN
				// from 01 to 24. Right("0" + i, 2) pads the number, so 3 becomes "03" and 12 stays
				// "12". The last iteration closes the sum with ") <> 0" in place of "+".
				i = 1;
				while (i <= 24)
				{
					strSql = strSql + " apt_esist" + Strings.Right("0" + i.ToString(), 2) + " +  apt_prenot" + Strings.Right("0" + i.ToString(), 2) + " +  apt_ordin" + Strings.Right("0" + i.ToString(), 2) + " +  apt_impeg" + Strings.Right("0" + i.ToString(), 2) + Interaction.IIf((i < 24), " +", ") <> 0").ToString();
					i = i + 1;
				}
				// The final ")" closes the NOT EXISTS opened before the first UNION.
				strSql = strSql + "  UNION SELECT top 1 codditt FROM mpallet WHERE " + "codditt = analotti.codditt AND " + "mp_codart = analotti.alo_codart AND " + "mp_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM mpallet WHERE " + "codditt = analotti.codditt AND " + "mp_codart = analotti.alo_codart AND " + "mp_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movubic WHERE " + "codditt = analotti.codditt AND " + "mu_codart = analotti.alo_codart AND " + "mu_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movpic WHERE " + "codditt = analotti.codditt AND " + "mp_codart = analotti.alo_codart AND " + "mp_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movpac WHERE " + "codditt = analotti.codditt AND " + "mp_codart = analotti.alo_codart AND " + "mp_lotto = analotti.alo_lotto " + "UNION SELECT top 1 codditt FROM movcom WHERE " + "codditt = analotti.codditt AND " + "mc_codart = analotti.alo_codart AND " + "mc_lotto = analotti.alo_lotto)";
				//Eseguo l'istruzione di eliminazione dell'anagrafica lotti
				nRecDeleted = this.Execute(strSql);
				//se non vi sono state cancellazioni esco
				if (nRecDeleted == 0)
				{
					// When no lot was removed, the dependent tables are left untouched and the
					// call still reports success.
					return true;
				}
				//elimino le descrizioni multiple se non ci sono piu' lotti
				strSql = "DELETE FROM vallotti  WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + strWhere.Replace("xx_", "alv_") + " AND codditt + '.' + alv_codart + '.' + cast(alv_lotto as varchar(9)) " + " NOT IN (SELECT DISTINCT codditt + '.' + alo_codart + '.' + cast(alo_lotto as varchar(9)) " + "FROM analotti " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + "        )";
				// Removes vallotti rows whose codditt.article.lot key no longer appears in
				// analotti. The keys are compared as concatenated strings, with the lot cast to
				// text.
				this.Execute(strSql);

				// allole has no xx_-style columns, so its article and lot filter is added
				// separately. Only ao_tipo 'L' rows with a non-zero lot are candidates.
				strSql = "DELETE FROM allole  WHERE codditt = " + CLN__STD.CStrSQL(strDitta);
				if (Operators.CompareString(strCodart, "", false) != 0)
				{
					strSql = strSql + " AND ao_strcod = " + CLN__STD.CStrSQL(strCodart) + " AND ao_lotto = " + Conversions.ToString(lLotto);
				}
				strSql = strSql + " AND ao_tipo = 'L' AND ao_lotto <> 0 AND codditt + '.' + ao_strcod + '.' + cast(ao_lotto as varchar(9)) " + " NOT IN (SELECT DISTINCT codditt + '.' + alo_codart + '.' + cast(alo_lotto as varchar(9)) " + "FROM analotti " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + "        )";
				this.Execute(strSql);

				// Rows with lot 0 are kept. Otherwise, lotcpro rows whose key is gone from
				// analotti are deleted.
				strSql = " DELETE FROM lotcpro  WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND lp_lotto <> 0 ";
				if (Operators.CompareString(strCodart, "", false) != 0)
				{
					strSql = strSql + " AND lp_codart = " + CLN__STD.CStrSQL(strCodart) + " AND lp_lotto = " + Conversions.ToString(lLotto);
				}
				strSql = strSql + " AND codditt + '.' + lp_codart + '.' + cast(lp_lotto as varchar(9)) " + " NOT IN (SELECT DISTINCT codditt + '.' + alo_codart + '.' + cast(alo_lotto as varchar(9)) " + "FROM analotti " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + ")";
				this.Execute(strSql);

				// Same orphan rule as for lotcpro, applied to lotcprotc.
				strSql = " DELETE FROM lotcprotc  WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND apt_lotto <> 0 ";
				if (Operators.CompareString(strCodart, "", false) != 0)
				{
					strSql = strSql + " AND apt_codart = " + CLN__STD.CStrSQL(strCodart) + " AND apt_lotto = " + Conversions.ToString(lLotto);
				}
				strSql = strSql + " AND codditt + '.' + apt_codart + '.' + cast(apt_lotto as varchar(9)) " + " NOT IN (SELECT DISTINCT codditt + '.' + alo_codart + '.' + cast(alo_lotto as varchar(9)) " + "FROM analotti " + "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + ")";
				this.Execute(strSql);

				return true;
			}
			catch (Exception ex)
			{
				object objThis = this;
				//ERRORE GESTITO
				throw new NTSException(CLN__STD.GestError(ex, ref objThis, strSql, this.oApp.InfoError, "", false));
			}
		}
	}
}
