// Part 500 (CLEMGDOCU, CLEVEBOLL): the options of a document type in one table, and the
// declarations of intent (plafond) that the sales documents ask of the base data class.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// All company options of strLiv1/strLiv2/strLiv3 for the key strIdut (a document type) and the
		/// common ones (' '), the key's first: rd_nomprop, rd_valprop, rd_idut.
		/// </summary>
		public virtual bool GetSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strIdut, ref DataTable dttOut)
		{
			dttOut = OpenRecordsetPar("SELECT rd_nomprop, rd_valprop, rd_idut FROM regdir WHERE codditt = @p0 AND rd_liv1 = @p1 AND rd_liv2 = @p2 AND rd_liv3 = @p3" +
				" AND rd_idut IN (@p4, ' ') ORDER BY rd_idut DESC", CLE__APP.DBTIPO.DBAZI, strDitta, strLiv1, strLiv2, strLiv3, strIdut);
			return true;
		}

		/// <summary>The scenario of the invoice account for the plafond (none: 0).</summary>
		public virtual int GetScenarioContoFatt(string strDitta)
		{
			return 0;
		}

		/// <summary>The exempt amount of the document under a declaration of intent: not kept here (0).</summary>
		public virtual decimal Dichint_CalcolaImportoEsenteDocumento(params object[] args)
		{
			return 0;
		}

		/// <summary>The plafond used by the stock documents of a declaration: not kept here (0).</summary>
		public virtual decimal Dichint_CalcolaImportoUsatoMG(params object[] args)
		{
			return 0;
		}

		/// <summary>The sign a document type gives the plafond: notes of credit (N, J, ( ) take it back.</summary>
		public virtual int Dichint_CalcolaSegnoSingoloDocumento(string strDitta, string strTipork, params object[] args)
		{
			return (strTipork == "N" || strTipork == "J" || strTipork == "(") ? -1 : 1;
		}
	}
}
