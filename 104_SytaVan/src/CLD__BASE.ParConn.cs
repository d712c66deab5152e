// Members of CLD__BASE that part 181 (CLEPABOLL, through CLDPABOLL) calls: the defaults of a
// table of a DataSet named apart from its database table, and parameter queries on the
// connection that holds the open transaction.
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// As SetTableDefaultValueFromDB(strTabella, ds), for the table strTabellaDs of ds that
		/// holds the rows of the database table strTabellaDb.
		/// </summary>
		public virtual bool SetTableDefaultValueFromDB(string strTabellaDb, string strTabellaDs, DataSet ds)
		{
			DataTable dtt = ds.Tables[strTabellaDs];
			if (dtt == null) return false;
			DefaultDelDB(strTabellaDb, dtt);
			DefaultDelTipo(dtt);
			return true;
		}

		/// <summary>strSQL with @p0, @p1 ... taking valori, on dbConn (in its open transaction), else on a connection of its own; the rows it touched.</summary>
		public virtual int ExecuteParConn(string strSQL, DbConnection dbConn, params object[] valori)
		{
			if (dbConn == null) return ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, valori);
			return ComandoPar(strSQL, dbConn, valori).ExecuteNonQuery();
		}

		/// <summary>strSQL with @p0, @p1 ... taking valori, on dbConn (in its open transaction), else on a connection of its own, into a new DataTable.</summary>
		public virtual DataTable OpenRecordsetParConn(string strSQL, DbConnection dbConn, params object[] valori)
		{
			if (dbConn == null) return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, valori);
			DataTable dtt = new DataTable();
			DbDataAdapter da = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateDataAdapter();
			da.SelectCommand = ComandoPar(strSQL, dbConn, valori);
			da.Fill(dtt);
			return dtt;
		}
	}
}
