// CLD__BASE members that the data classes call as their own (056 CLDVEPACK, 132 CLDCRGSOF).
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>The units of measure of the company (tabumis), by code, for the unit combos of the document bodies.</summary>
		public virtual bool CaricaUmMis(string strDitta, ref DataTable dttOut)
		{
			dttOut = OpenRecordsetPar("SELECT * FROM tabumis WHERE codditt = @p0 ORDER BY tb_codumis", CLE__APP.DBTIPO.DBAZI, strDitta);
			dttOut.TableName = "TABUMIS";
			return true;
		}
	}
}
