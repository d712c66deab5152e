// LegAggRegcDitt and EscompFromDate, which the accounting parts (178 CLDTXIEDF, and the
// CLE/FRM parts through their CLD) call as base members.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Reads and advances the company's counter of accounting registrations (tabnuma, type
		/// "PN", series " ", the year of strDatreg) and returns the number it gives: each call a
		/// new one, so that registrations numbered before they are saved never share a number.
		/// </summary>
		public virtual int LegAggRegcDitt(string strDitta, string strDatreg, DbConnection dbConn = null)
		{
			int nAnno = CLN__STD.NTSCDate(strDatreg).Year;
			int lNumreg = LegNuma(strDitta, "PN", " ", nAnno, true, dbConn);
			string strErr = "";
			return AggNuma(strDitta, "PN", " ", nAnno, lNumreg, true, true, ref strErr, dbConn);
		}

		/// <summary>
		/// The accounting year (tabesco.tb_codesco) whose dates hold dtData, into nEscomp; when no
		/// year holds it nEscomp keeps what the caller put there and the result is false.
		/// </summary>
		public virtual bool EscompFromDate(string strDitta, DateTime dtData, ref int nEscomp, DbConnection dbConn = null)
		{
			string strSQL = "";
			try
			{
				strSQL = "SELECT tb_codesco FROM tabesco WHERE codditt = @p0" +
					" AND tb_dtineser <= @p1 AND tb_dtfieser >= @p1" +
					" ORDER BY tb_codesco";
				DataTable dtt = OpenRecordsetParConn(strSQL, dbConn, strDitta, dtData.Date);
				if (dtt.Rows.Count == 0) return false;
				nEscomp = CLN__STD.NTSCInt(dtt.Rows[0]["tb_codesco"]);
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}
	}
}
