// Members of CLD__BASE that CLE__MENU (258) and the data parts (CLDDBSTDB, CLDCGBICE, CLDVEBOLL)
// call as base members: the writing of the options that GetSettingBus and GetSettingBusDitt read.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Writes a program option into regprop (procedure database), where GetSettingBus reads it:
		/// the row of strIdut (" " the common one) replaces the one there. The three folder
		/// attributes that callers pass after strIdut ("NS.", "...", or True/False) describe the
		/// folder of regdir, not the value, and are not stored here.
		/// </summary>
		public virtual bool SaveSettingBus(string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			string strIdutDb = CLN__STD.NTSCStr(strIdut) == "" ? " " : strIdut;
			string strWhere = " WHERE rp_liv1 = @p0 AND rp_liv2 = @p1" +
				" AND rp_liv3 = @p2 AND rp_idut = @p3" +
				" AND rp_nomprop = @p4";
			ExecutePar("DELETE FROM regprop" + strWhere, CLE__APP.DBTIPO.DBPRC, strLiv1, strLiv2, strLiv3, strIdutDb, strNomprop);
			ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
				CLE__APP.DBTIPO.DBPRC, CLN__STD.NTSCStr(strLiv1), CLN__STD.NTSCStr(strLiv2), CLN__STD.NTSCStr(strLiv3), strIdutDb, CLN__STD.NTSCStr(strNomprop), CLN__STD.NTSCStr(strValprop));
			return true;
		}

		/// <summary>
		/// Writes a company option of strDitta into regdir (company database), where
		/// GetSettingBusDitt reads it; as SaveSettingBus otherwise.
		/// </summary>
		public virtual bool SaveSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			string strIdutDb = CLN__STD.NTSCStr(strIdut) == "" ? " " : strIdut;
			string strWhere = " WHERE codditt = @p0 AND rd_liv1 = @p1" +
				" AND rd_liv2 = @p2 AND rd_liv3 = @p3" +
				" AND rd_idut = @p4 AND rd_nomprop = @p5";
			ExecutePar("DELETE FROM regdir" + strWhere, CLE__APP.DBTIPO.DBAZI, strDitta, strLiv1, strLiv2, strLiv3, strIdutDb, strNomprop);
			ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", CLE__APP.DBTIPO.DBAZI,
				CLN__STD.NTSCStr(strDitta), CLN__STD.NTSCStr(strLiv1), CLN__STD.NTSCStr(strLiv2), CLN__STD.NTSCStr(strLiv3), strIdutDb, CLN__STD.NTSCStr(strNomprop), CLN__STD.NTSCStr(strValprop));
			return true;
		}
	}
}
