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
		/// the row of strIdut (" " the common one), of no company and no document type (rp_idaz,
		/// rp_idtdoc " "), replaces the one there. The three folder attributes that callers pass
		/// after strIdut ("NS.", "...", or True/False) describe the folder of regdir, not the value,
		/// and are not stored here.
		/// </summary>
		public virtual bool SaveSettingBus(string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			string strIdutDb = CLN__STD.NTSCStr(strIdut) == "" ? " " : strIdut;
			return SalvaRegprop(strLiv1, strLiv2, strLiv3, strIdutDb, " ", " ", strNomprop, strValprop);
		}

		/// <summary>
		/// Writes a company option of strDitta into regprop, where GetSettingBusDitt reads it: the row
		/// of the company and of the document type strIdut (" " none), rp_idut " ", replaces the one there.
		/// </summary>
		public virtual bool SaveSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			string strIdutDb = CLN__STD.NTSCStr(strIdut) == "" ? " " : strIdut;
			return SalvaRegprop(strLiv1, strLiv2, strLiv3, " ", CLN__STD.NTSCStr(strDitta), strIdutDb, strNomprop, strValprop);
		}

		/// <summary>The regprop row of the key given (levels, operator, company, document type, name) replaced by one of value strValprop.</summary>
		protected virtual bool SalvaRegprop(string strLiv1, string strLiv2, string strLiv3, string strIdut, string strIdaz, string strIdtdoc, string strNomprop, string strValprop)
		{
			object[] chiave = { CLN__STD.NTSCStr(strLiv1), CLN__STD.NTSCStr(strLiv2), CLN__STD.NTSCStr(strLiv3), strIdut, strIdaz, strIdtdoc, CLN__STD.NTSCStr(strNomprop), CLN__STD.NTSCStr(strValprop) };
			ExecutePar("DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2 AND rp_idut = @p3" +
				" AND rp_idaz = @p4 AND rp_idtdoc = @p5 AND rp_nomprop = @p6", CLE__APP.DBTIPO.DBPRC, chiave);
			ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
				CLE__APP.DBTIPO.DBPRC, chiave);
			return true;
		}
	}
}
