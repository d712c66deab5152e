// RitornaTipoConto, which the accounting and document parts (197 CLDCGPRIN, 141 CLDVEBOLL)
// call as a base member.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// The type of account lConto of the company: the type of its ledger (tabmast.tb_tipomast
		/// of the company's chart of accounts, e.g. "K" costs, "R" revenues, "C" customers); ""
		/// when the account or its ledger is not found.
		/// </summary>
		public virtual string RitornaTipoConto(int lConto, string strDitta, DbConnection dbConn = null)
		{
			string strSQL = "";
			try
			{
				strSQL = "SELECT tabmast.tb_tipomast FROM anagra" +
					" INNER JOIN tabanaz ON anagra.codditt = tabanaz.codditt" +
					" INNER JOIN tabmast ON tabmast.tb_codpcon = tabanaz.tb_azcodpcon AND tabmast.tb_codmast = anagra.an_codmast" +
					" WHERE anagra.codditt = @p0 AND anagra.an_conto = @p1";
				DataTable dtt = OpenRecordsetParConn(strSQL, dbConn, strDitta, lConto);
				return dtt.Rows.Count > 0 ? CLN__STD.NTSCStr(dtt.Rows[0]["tb_tipomast"]) : "";
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}
	}
}
