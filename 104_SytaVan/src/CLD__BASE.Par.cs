// Queries with parameters: the values go in as @p0, @p1 ... in the order given.
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		private DbCommand ComandoPar(string strSQL, DbConnection dbConn, object[] valori)
		{
			DbCommand cmd = NuovoComando(strSQL, dbConn);
			for (int i = 0; i < valori.Length; i++)
			{
				DbParameter p = cmd.CreateParameter();
				p.ParameterName = "@p" + i;
				p.Value = valori[i] ?? System.DBNull.Value;
				cmd.Parameters.Add(p);
			}
			return cmd;
		}

		/// <summary>strSQL with @p0, @p1 ... taking valori, into a new DataTable.</summary>
		public virtual DataTable OpenRecordsetPar(string strSQL, CLE__APP.DBTIPO dbTipo, params object[] valori)
		{
			DataTable dtt = new DataTable();
			SuConnessione(dbTipo, null, conn =>
			{
				DbDataAdapter da = GetFactory(dbTipo).CreateDataAdapter();
				da.SelectCommand = ComandoPar(strSQL, conn, valori);
				return da.Fill(dtt);
			});
			return dtt;
		}

		/// <summary>strSQL with @p0, @p1 ... taking valori; the rows it touched.</summary>
		public virtual int ExecutePar(string strSQL, CLE__APP.DBTIPO dbTipo, params object[] valori)
		{
			return SuConnessione(dbTipo, null, conn => ComandoPar(strSQL, conn, valori).ExecuteNonQuery());
		}
	}
}
