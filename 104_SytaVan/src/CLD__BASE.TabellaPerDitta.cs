// IsPerDitta, which the parts that empty the article's custom tables (219 CLDMGARTI, 016)
// call as a base member.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Whether the table strTabella holds rows per company (has the codditt column); bAzienda
		/// true for a table of the company database, false for one of the procedure's (DBPRC).
		/// </summary>
		public virtual bool IsPerDitta(bool bAzienda, string strTabella, DbConnection dbConn = null)
		{
			DataTable dtt = OpenRecordset("SELECT * FROM " + strTabella + " WHERE 1 = 0",
				bAzienda ? CLE__APP.DBTIPO.DBAZI : CLE__APP.DBTIPO.DBPRC, dbConn);
			return dtt.Columns.Contains("codditt");
		}
	}
}
