// Members of CLD__BASE that CLE__MENU (258) and the data parts (CLDDBSTDB, CLDCGBICE, CLDVEBOLL)
// call as base members: the writing of the options that GetSettingBus and GetSettingBusDitt read,
// and the key of an option's regprop row that the folder of Registro di Business (regdir) gives.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Writes a program option into regprop, where GetSettingBus reads it: the row of the key that
		/// its folder gives (ChiaveOpzione, of the current company and the document type strIdut) replaces
		/// the one there. A folder that is not there is made first, with the dependencies oAttr1-3 that
		/// callers pass on operator, company and document type (CreaCartellaOpzione).
		/// </summary>
		public virtual bool SaveSettingBus(string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			return SaveSettingBusDitt(this.oApp_P.Ditta, strLiv1, strLiv2, strLiv3, strNomprop, strValprop, strIdut, oAttr1, oAttr2, oAttr3);
		}

		/// <summary>SaveSettingBus of company strDitta, where GetSettingBusDitt reads it.</summary>
		public virtual bool SaveSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strNomprop, string strValprop,
			string strIdut = " ", object oAttr1 = null, object oAttr2 = null, object oAttr3 = null)
		{
			CreaCartellaOpzione(strLiv1, strLiv2, strLiv3, oAttr1, oAttr2, oAttr3);
			string[] strChiave = ChiaveOpzione(strLiv1, strLiv2, strLiv3, strDitta, strIdut);
			return SalvaRegprop(strLiv1, strLiv2, strLiv3, strChiave[0], strChiave[1], strChiave[2], strNomprop, strValprop);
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

		/// <summary>
		/// The dependencies of the folder strLiv1-3 of Registro di Business (its regdir row: rd_diput,
		/// rd_dipaz, rd_diptdoc, "S" or "N"), null when the folder is not there.
		/// </summary>
		protected virtual string[] DipendenzeCartella(string strLiv1, string strLiv2, string strLiv3)
		{
			DataTable dtt = OpenRecordsetPar("SELECT rd_diput, rd_dipaz, rd_diptdoc FROM regdir WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' '" +
				" AND rd_liv1 = @p0 AND rd_liv2 = @p1 AND rd_liv3 = @p2", CLE__APP.DBTIPO.DBAZI, CLN__STD.NTSCStr(strLiv1), CLN__STD.NTSCStr(strLiv2), CLN__STD.NTSCStr(strLiv3));
			if (dtt.Rows.Count == 0) return null;
			return new string[] { CLN__STD.NTSCStr(dtt.Rows[0][0]), CLN__STD.NTSCStr(dtt.Rows[0][1]), CLN__STD.NTSCStr(dtt.Rows[0][2]) };
		}

		/// <summary>
		/// The key (rp_idut, rp_idaz, rp_idtdoc) of an option of the folder strLiv1-3, as Registro di
		/// Business takes it: the operator logged in where the folder depends on operator, company
		/// strDitta where it depends on company, the document type strTipoDoc (" ", "." or "" none)
		/// where it depends on document type, ' ' elsewhere; all ' ' with no folder.
		/// </summary>
		protected virtual string[] ChiaveOpzione(string strLiv1, string strLiv2, string strLiv3, string strDitta, string strTipoDoc)
		{
			string[] strDip = DipendenzeCartella(strLiv1, strLiv2, strLiv3) ?? new string[] { "N", "N", "N" };
			string strTdoc = CLN__STD.NTSCStr(strTipoDoc).Trim();
			if (strTdoc == "" || strTdoc == ".") strTdoc = " ";
			return new string[] { strDip[0] == "S" ? CLN__STD.NTSCStr(this.oApp_P.User.Nome) : " ", strDip[1] == "S" ? CLN__STD.NTSCStr(strDitta) : " ", strDip[2] == "S" ? strTdoc : " " };
		}

		/// <summary>
		/// Makes the folder strLiv1-3 when it is not there, and each upper level that is missing, by
		/// CLE__GREG.CreaCartellaGreg's rule: oDip1-3 (operator, company, document type) give a
		/// character for each level, "." taking the flag of the folder above ("N" with none above),
		/// "N" where there is no character; a Boolean gives its "S" or "N" to the folder itself and "N" to
		/// the upper levels made.
		/// </summary>
		protected virtual void CreaCartellaOpzione(string strLiv1, string strLiv2, string strLiv3, object oDip1, object oDip2, object oDip3)
		{
			string[] strLiv = { CLN__STD.NTSCStr(strLiv1), CLN__STD.NTSCStr(strLiv2), CLN__STD.NTSCStr(strLiv3) };
			int nFine = strLiv[0] == "." ? 0 : strLiv[1] == "." ? 1 : strLiv[2] == "." ? 2 : 3;
			// The nearest folder there, from the folder itself up to the root.
			string[] strFlag = null;
			int nLiv = nFine;
			for (; nLiv >= 0; nLiv--)
			{
				strFlag = DipendenzeCartella(nLiv >= 1 ? strLiv[0] : ".", nLiv >= 2 ? strLiv[1] : ".", nLiv >= 3 ? strLiv[2] : ".");
				if (strFlag != null) break;
			}
			if (nLiv == nFine) return;
			if (strFlag == null) strFlag = new string[] { "N", "N", "N" };
			object[] oDip = { oDip1, oDip2, oDip3 };
			for (int n = Math.Max(nLiv, 0) + 1; n <= nFine; n++)
			{
				for (int i = 0; i < 3; i++)
				{
					string strCar = oDip[i] is bool ? ((bool)oDip[i] && n == nFine ? "S" : "N") : CLN__STD.NTSCStr(oDip[i]).Length >= n ? CLN__STD.NTSCStr(oDip[i]).Substring(n - 1, 1) : "N";
					if (strCar != ".") strFlag[i] = strCar;
				}
				ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_diput, rd_dipaz, rd_diptdoc) VALUES (' ', @p0, @p1, @p2, ' ', ' ', @p3, @p4, @p5)",
					CLE__APP.DBTIPO.DBAZI, n >= 1 ? strLiv[0] : ".", n >= 2 ? strLiv[1] : ".", n >= 3 ? strLiv[2] : ".", strFlag[0], strFlag[1], strFlag[2]);
			}
		}
	}
}
