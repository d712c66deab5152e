// CLD__BASE members that the lot register calls on its data class (156 CLEMGANLO on CLDMGANLO,
// 141 CLEVEBOLL on CLDMGDOCU): the alphanumeric lot (alo_lottox) and its numeric ID (alo_lotto).
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>Unique lot test: False when another article of the company already has a lot
		/// with text strLottox; strArtTrovato then holds that article.</summary>
		public virtual bool LottoxCheckLottoUnivoco(string strDitta, string strCodart, string strLottox, ref string strArtTrovato)
		{
			strArtTrovato = "";
			if ((strLottox ?? "").Trim() == "") return true;
			DataTable dtt = OpenRecordsetPar("SELECT alo_codart FROM analotti WHERE codditt = @p0 AND alo_lottox = @p1 AND alo_codart <> @p2 ORDER BY alo_codart",
				CLE__APP.DBTIPO.DBAZI, strDitta, strLottox, strCodart ?? "");
			if (dtt.Rows.Count == 0) return true;
			strArtTrovato = dtt.Rows[0]["alo_codart"].ToString();
			return false;
		}

		/// <summary>A new numeric ID for an alphanumeric lot: one past the highest lot number of the company.</summary>
		public virtual bool LottoxCreaID(string strDitta, ref int lLotto, DbConnection dbConn)
		{
			DataTable dtt = OpenRecordsetPar("SELECT MAX(alo_lotto) AS lotto FROM analotti WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta);
			lLotto = (dtt.Rows.Count == 0 ? 0 : CLN__STD.NTSCInt(dtt.Rows[0]["lotto"])) + 1;
			return true;
		}

		/// <summary>The numeric ID (alo_lotto) of the article's lot with text strLottox; lLotto 0 and
		/// False when the article has no such lot.</summary>
		public virtual bool LottoxGetID(string strDitta, string strCodart, string strLottox, ref int lLotto, DbConnection dbConn)
		{
			DataTable dtt = OpenRecordsetPar("SELECT alo_lotto FROM analotti WHERE codditt = @p0 AND alo_codart = @p1 AND alo_lottox = @p2 ORDER BY alo_lotto",
				CLE__APP.DBTIPO.DBAZI, strDitta, strCodart ?? "", strLottox ?? "");
			lLotto = dtt.Rows.Count == 0 ? 0 : CLN__STD.NTSCInt(dtt.Rows[0]["alo_lotto"]);
			return dtt.Rows.Count > 0;
		}
	}
}
