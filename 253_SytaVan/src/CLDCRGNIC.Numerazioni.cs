// The counters of tabnumg (numbering shared by all companies: type, series, code) that
// CLDCRGNIC reads and moves on, as LegNuma/AggNuma of CLD__BASE do for tabnuma.
namespace SytaVan
{
	using System;
	using System.Data;
	using System.Data.Common;

	public partial class CLDCRGNIC
	{
		// The counter's key, its values (type, series, code) being @p0, @p1, @p2.
		private const string WhereNumg = " WHERE tb_numtipog = @p0 AND tb_numserieg = @p1 AND tb_numcodlg = @p2";

		/// <summary>The counter of tabnumg: the last number given, or the next one when bProssimo.</summary>
		public virtual int LegNumg(string strTipo, string strSerie, int nCodl, bool bProssimo, ref DbConnection dbConn)
		{
			DataTable dtt = OpenRecordsetParConn("SELECT tb_numprogg FROM tabnumg" + WhereNumg, dbConn, strTipo, strSerie, nCodl);
			int nUltimo = dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0][0]) : 0;
			return bProssimo ? nUltimo + 1 : nUltimo;
		}

		/// <summary>
		/// Records lNumero as the last number of the counter (creating it when bCrea), unless
		/// bSoloSeMaggiore and the counter is already past it. Returns the number recorded, 0 with
		/// strErr set when the counter is missing and not to be created.
		/// </summary>
		public virtual int AggNumg(string strTipo, string strSerie, int nCodl, int lNumero, bool bSoloSeMaggiore, bool bCrea, ref string strErr, DbConnection dbConn)
		{
			strErr = "";
			DataTable dtt = OpenRecordsetParConn("SELECT tb_numprogg FROM tabnumg" + WhereNumg, dbConn, strTipo, strSerie, nCodl);
			int nUltimo = dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0][0]) : 0;
			if (bSoloSeMaggiore && lNumero <= nUltimo) return nUltimo;
			if (dtt.Rows.Count > 0)
				ExecuteParConn("UPDATE tabnumg SET tb_numprogg = @p3" + WhereNumg, dbConn, strTipo, strSerie, nCodl, lNumero);
			else if (bCrea)
				ExecuteParConn("INSERT INTO tabnumg (tb_numtipog, tb_numserieg, tb_numcodlg, tb_numprogg) VALUES (@p0, @p1, @p2, @p3)", dbConn, strTipo, strSerie, nCodl, lNumero);
			else
			{
				strErr = "tabnumg: " + strTipo + "/" + strSerie + "/" + nCodl.ToString();
				return 0;
			}
			return lNumero;
		}
	}
}
