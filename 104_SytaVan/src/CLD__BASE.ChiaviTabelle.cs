// The key of a code table by its name, for ValCodiceDb: TABxxxx is keyed by tb_codxxxx (described
// by tb_desxxxx), the masters by their code (ANAGRA an_conto, ARTICO ar_codart, ORGANIG og_progr, ANAZIVA its year ai_aanno,
// COMMESS co_comme, ANAGCA ac_conto), TABANAZ and ANADITAC by the company itself, ANALOTTI by the lot
// (strTipo "N" its number alo_lotto, else its text alo_lottox) of the article strPar1, when given; ARTMAGA, an article's
// data in a warehouse, by the warehouse am_codmaga of the article strPar1 and its phase strPar2; BARCODE by the code
// bc_code (described by its article bc_codart).
using System.Data;
using System.Data.Common;
using System.Globalization;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// ValCodiceDb by the table's named key: true/false whether strCodice is there (its row in
		/// dttOut); null when strTabella follows none of these names.
		/// </summary>
		public virtual bool? ValCodiceDbPerNome(string strCodice, string strDitta, string strTabella, string strTipo, ref string strDescr, ref DataTable dttOut, DbConnection dbConn = null, string strPar1 = "", string strPar2 = "")
		{
			string strTab = strTabella.ToLower() == "cab" ? "abicab" : strTabella.ToLower();
			DataTable dttStru = OpenRecordset("SELECT * FROM " + strTab + " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn);
			string strKey = null, strDes = null;
			object oVal = strTipo == "N" ? (object)CLN__STD.NTSCDec(strCodice) : strCodice;
			if (strTab == "tabanaz" || strTab == "anaditac") { strKey = "codditt"; oVal = strCodice; }
			else if (strTab == "anagra") { strKey = "an_conto"; strDes = "an_descr1"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "artico") { strKey = "ar_codart"; strDes = "ar_descr"; oVal = strCodice; }
			else if (strTab == "organig") { strKey = "og_progr"; strDes = "og_descont"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "commess") { strKey = "co_comme"; strDes = "co_descr1"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "anagca") { strKey = "ac_conto"; strDes = "ac_descr1"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "anaziva") { strKey = "ai_aanno"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "abi") { strKey = "abiabi"; strDes = "abibanc"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "abicab") { strKey = "abccab"; strDes = "abccomune"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "artmaga") { strKey = "am_codmaga"; oVal = CLN__STD.NTSCInt(strCodice); }
			else if (strTab == "barcode") { strKey = "bc_code"; strDes = "bc_codart"; oVal = strCodice; }
			else if (strTab == "analotti") { strKey = strTipo == "N" ? "alo_lotto" : "alo_lottox"; strDes = "alo_descr"; oVal = strTipo == "N" ? (object)CLN__STD.NTSCInt(strCodice) : strCodice; }
			else if (strTab.StartsWith("tab") && dttStru.Columns.Contains("tb_cod" + strTab.Substring(3)))
			{
				strKey = "tb_cod" + strTab.Substring(3);
				if (dttStru.Columns.Contains("tb_des" + strTab.Substring(3))) strDes = "tb_des" + strTab.Substring(3);
			}
			if (strKey == null) return null;
			string strSQL = "SELECT * FROM " + strTab + " WHERE " + strKey + " = @p0";
			if (strKey != "codditt" && strTab != "abi" && strTab != "abicab" && dttStru.Columns.Contains("codditt")) strSQL += " AND codditt = @p1";
			// A lot within the article strPar1, a CAB within the ABI strPar1.
			bool bDentroPar1 = (strTab == "analotti" && (strPar1 ?? "").Trim() != "") || strTab == "abicab";
			if (bDentroPar1) strSQL += strTab == "abicab" ? " AND abcabi = @p2" : " AND alo_codart = @p2";
			if (strTab == "analotti") strSQL += " ORDER BY alo_codart, alo_lotto";
			if (strTab == "artmaga")
				dttOut = OpenRecordsetPar(strSQL + " AND am_codart = @p2 AND COALESCE(am_fase, 0) = @p3", CLE__APP.DBTIPO.DBAZI, oVal, strDitta, strPar1 ?? "", CLN__STD.NTSCInt(strPar2));
			else dttOut = bDentroPar1 ? OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, oVal, strDitta, strTab == "abicab" ? (object)CLN__STD.NTSCInt(strPar1) : strPar1)
			                   : OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, oVal, strDitta);
			strDescr = dttOut.Rows.Count > 0 && strDes != null ? CLN__STD.NTSCStr(dttOut.Rows[0][strDes]) : "";
			return dttOut.Rows.Count > 0;
		}
	}
}
