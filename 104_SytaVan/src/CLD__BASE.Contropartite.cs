// CLD__BASE members that several data parts call as their own (081 CLDTFSTTE, 197 CLDCGPRIN,
// and the CLD objects of 048, 049, 080, 120, 141, 221).
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// The ledger account of a setting that is given as a pair: a counterpart code lContr
		/// (tabcove) or an account lConto. The counterpart's account when the code is set and
		/// found, else lConto; 0 when neither gives one.
		/// </summary>
		public virtual int TrovaContoDaContrEConto(string strDitta, int lContr, int lConto, DbConnection dbConn = null)
		{
			if (lContr != 0)
			{
				int lConCove = TrovaContoDaCodcontr(strDitta, lContr, dbConn);
				if (lConCove != 0) return lConCove;
			}
			return lConto;
		}
	}
}
