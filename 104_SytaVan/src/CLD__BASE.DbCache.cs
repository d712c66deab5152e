// CLD__BASE members that several data parts call as their own (015 CLDCGLIQI, 001 CLD__ANAZ,
// 172 CLDVEPNFA, 043 through its data class).
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// The ledger account of counterpart code lControp (tabcove.tb_concove), 0 when the code
		/// is not there.
		/// </summary>
		public virtual int TrovaContoDaCodcontr(string strDitta, int lControp, DbConnection dbConn = null)
		{
			DataTable dtt = OpenRecordsetParConn("SELECT tb_concove FROM tabcove WHERE codditt = @p0" +
				" AND tb_codcove = @p1", dbConn, strDitta, lControp);
			return dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0]["tb_concove"]) : 0;
		}

		/// <summary>
		/// Ends the validity of the shared copy (CLE__APP.DSShared) of strTabella: drops this
		/// session's copy and records the time of the change in dbcache, so that a session whose
		/// copy is older reads the table again.
		/// </summary>
		public virtual bool DBCacheAggDBCacheDate(string strTabella, DbConnection dbConn = null)
		{
			string strNome = strTabella.ToUpper();
			if (this.oApp_P.DSShared.Tables.Contains(strNome)) this.oApp_P.DSShared.Tables.Remove(strNome);
			string strWhere = " WHERE dbc_tabella = @p0";
			if (ExecuteParConn("UPDATE dbcache SET dbc_data = @p1" + strWhere, dbConn, strNome, DateTime.Now) <= 0)
				ExecuteParConn("INSERT INTO dbcache (dbc_tabella, dbc_data) VALUES (@p0, @p1)", dbConn, strNome, DateTime.Now);
			return true;
		}
	}
}
