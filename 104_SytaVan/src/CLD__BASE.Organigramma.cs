// Members of CLD__BASE that CLE__SEND (044, sending documents by e-mail and fax) calls on its data
// class: the contacts of the organisation chart (organig), the default e-mail of a document type
// (emaildef) and the operator's own address.
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>The organisation-chart contact number lProgr of the company; False when there is none.</summary>
		public virtual bool GetOrganig(string strDitta, int lProgr, ref DataTable dttOut)
		{
			dttOut = OpenRecordsetPar("SELECT * FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, lProgr);
			return dttOut.Rows.Count > 0;
		}

		/// <summary>
		/// The contacts of customer/supplier lConto or, when lConto is 0, of lead lLead, in
		/// their order: only those of role strRuolo when one is given, and only those of delivery
		/// address strDestin ("0": those of no delivery address).
		/// </summary>
		public virtual bool GetOrganigDestFromConto(string strDitta, int lConto, int lLead, string strRuolo, ref DataTable dttOut, string strDestin)
		{
			string strSQL = "SELECT * FROM organig WHERE codditt = @p0 AND " + (lConto != 0 ? "og_conto = @p1" : "og_codlead = @p1");
			int nDest = CLN__STD.NTSCInt(strDestin);
			strSQL += nDest == 0 ? " AND (og_coddest IS NULL OR og_coddest = 0)" : " AND og_coddest = @p2";
			if ((strRuolo ?? "").Trim() != "") strSQL += " AND og_codruaz = @p3";
			dttOut = OpenRecordsetPar(strSQL + " ORDER BY og_progr", CLE__APP.DBTIPO.DBAZI, strDitta, lConto != 0 ? lConto : lLead, nDest, (strRuolo ?? "").Trim());
			return dttOut.Rows.Count > 0;
		}

		/// <summary>
		/// The default e-mail (role em_codruaz, subject em_oggetto, text em_testo) for the print type
		/// strTipoStampa of documents of type strTipork and series strSerie; a series of its own
		/// before the one for every series (" ").
		/// </summary>
		public virtual DataTable RitornaConfigurazioneEmailDef(string strTipoStampa, string strTipork, string strSerie)
		{
			return OpenRecordsetPar("SELECT em_codruaz, em_oggetto, em_testo FROM emaildef WHERE codditt = @p0 AND em_tipostampa = @p1 AND em_tipork = @p2" +
				" AND em_serie IN (@p3, ' ') ORDER BY em_serie DESC", CLE__APP.DBTIPO.DBAZI, this.oApp_P.Ditta, strTipoStampa, strTipork, strSerie);
		}

		/// <summary>The e-mail address of operator strUser in the company's organisation chart (og_coperat); "" when none.</summary>
		public virtual string GetEmailBusUser(string strDitta, string strUser)
		{
			DataTable dtt = OpenRecordsetPar("SELECT og_email FROM organig WHERE codditt = @p0 AND og_coperat = @p1 AND og_email IS NOT NULL AND og_email <> '' ORDER BY og_progr",
				CLE__APP.DBTIPO.DBAZI, strDitta, strUser);
			return dtt.Rows.Count > 0 ? CLN__STD.NTSCStr(dtt.Rows[0]["og_email"]) : "";
		}
	}
}
