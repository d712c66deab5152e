// Members of CLD__BASE that the data parts call as base members: the CRM lead visibility
// filter (CLD__MENU, CLDMGSTBO) and the activities of the agenda (CLD__MENU, CLDXXCMAI,
// CLDCSGSER).
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// The leads of company strDitta that the current operator may view, as a subquery in
		/// brackets to follow "le_codlead IN ": the leads (acclead) of an operator over whom the
		/// current one holds a CRM view grant (acccrm), with CRM view on the lead and at company
		/// level (accdito) - the view rule of CercaAccessiCrmDaLead.
		/// </summary>
		public virtual string SubQueryFiltroLeadVis(string strDitta)
		{
			return "(SELECT acclead.opcr_codlead FROM (acclead INNER JOIN acccrm" +
				" ON acclead.codditt = acccrm.codditt AND acclead.opcr_opnome = acccrm.opcr_alopnome)" +
				" INNER JOIN accdito ON acccrm.codditt = accdito.codditt AND acccrm.opcr_opnome = accdito.opdi_opnome" +
				" WHERE acclead.codditt = " + CLN__STD.CStrSQL(strDitta) +
				" AND acccrm.opcr_opnome = " + CLN__STD.CStrSQL(this.oApp_P.User.Nome) +
				" AND acclead.opcr_crmvis = 'S' AND acccrm.opcr_crmvis = 'S' AND accdito.opdi_crmvis = 'S')";
		}

		/// <summary>
		/// The activities (cract, with the colour of their type from tabtaco) of company strDitta
		/// dated from strDataStart to strDataEnd (the planned date while to be done, the date done
		/// otherwise), of the statuses asked for: to be done (D), done (E), cancelled (A). With
		/// strBusUser, only that operator's: the ones it entered or is in charge of and, for the
		/// agenda (bAgenda), the ones it takes part in (cractopp). Ordered by date and hour.
		/// </summary>
		public virtual bool GetDataAgendaSTD(string strDitta, string strDataStart, string strDataEnd, string strBusUser, bool bAgenda,
			ref bool bDaeseguire, ref bool bEseguito, ref bool bAnnullato, ref DataTable dttOut)
		{
			string strStati = (bDaeseguire ? ", 'D'" : "") + (bEseguito ? ", 'E'" : "") + (bAnnullato ? ", 'A'" : "");
			string strData = "CASE WHEN cract.ca_status = 'D' THEN cract.ca_dataprev ELSE cract.ca_dataes END";
			string strSQL = "SELECT cract.*, tabtaco.tb_color, " + strData + " AS xx_data" +
				" FROM cract LEFT JOIN tabtaco ON cract.codditt = tabtaco.codditt AND cract.ca_codtaco = tabtaco.tb_codtaco" +
				" WHERE cract.codditt = @p0" +
				" AND " + strData + " >= @p1" +
				" AND " + strData + " <= @p2" +
				(strStati == "" ? " AND 1 = 0" : " AND cract.ca_status IN (" + strStati.Substring(2) + ")");
			if (CLN__STD.NTSCStr(strBusUser).Trim() != "")
			{
				strSQL += " AND (cract.ca_opnome = @p3 OR cract.ca_opnomeinc = @p3";
				if (bAgenda)
					strSQL += " OR cract.ca_codcrac IN (SELECT cractopp.cap_codcrac FROM cractopp WHERE cractopp.codditt = cract.codditt" +
						" AND cractopp.cap_opcrmincpr = @p3)";
				strSQL += ")";
			}
			strSQL += " ORDER BY xx_data, cract.ca_oraprev";
			dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, CLN__STD.NTSCDate(strDataStart).Date, CLN__STD.NTSCDate(strDataEnd).Date, strBusUser);
			return true;
		}
	}
}
