// The counters of tabnumg (numbering shared by all companies: type, series, code) that
// CLDCRGNIC reads and moves on, as LegNuma/AggNuma of CLD__BASE do for tabnuma.
namespace SytaVan
{
	using System;
	using System.Data;
	using System.Data.Common;

	public partial class CLDCRGNIC
	{
		private string WhereNumg(string strTipo, string strSerie, int nCodl)
		{
			return " WHERE tb_numtipog = " + CLN__STD.CStrSQL(strTipo) + " AND tb_numserieg = " + CLN__STD.CStrSQL(strSerie) +
				" AND tb_numcodlg = " + nCodl.ToString();
		}

		/// <summary>The counter of tabnumg: the last number given, or the next one when bProssimo.</summary>
		public virtual int LegNumg(string strTipo, string strSerie, int nCodl, bool bProssimo, ref DbConnection dbConn)
		{
			DataTable dtt = OpenRecordset("SELECT tb_numprogg FROM tabnumg" + WhereNumg(strTipo, strSerie, nCodl), CLE__APP.DBTIPO.DBAZI, dbConn);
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
			DataTable dtt = OpenRecordset("SELECT tb_numprogg FROM tabnumg" + WhereNumg(strTipo, strSerie, nCodl), CLE__APP.DBTIPO.DBAZI, dbConn);
			int nUltimo = dtt.Rows.Count > 0 ? CLN__STD.NTSCInt(dtt.Rows[0][0]) : 0;
			if (bSoloSeMaggiore && lNumero <= nUltimo) return nUltimo;
			if (dtt.Rows.Count > 0)
				Execute("UPDATE tabnumg SET tb_numprogg = " + lNumero.ToString() + WhereNumg(strTipo, strSerie, nCodl), CLE__APP.DBTIPO.DBAZI, dbConn);
			else if (bCrea)
				Execute("INSERT INTO tabnumg (tb_numtipog, tb_numserieg, tb_numcodlg, tb_numprogg) VALUES (" + CLN__STD.CStrSQL(strTipo) + ", " +
					CLN__STD.CStrSQL(strSerie) + ", " + nCodl.ToString() + ", " + lNumero.ToString() + ")", CLE__APP.DBTIPO.DBAZI, dbConn);
			else
			{
				strErr = "tabnumg: " + strTipo + "/" + strSerie + "/" + nCodl.ToString();
				return 0;
			}
			return lNumero;
		}
	}
}
