// CLD__BASE member that part 001 (CLD__ANAZ) calls and CLE__CEDI (038) calls on CLD__CEDI (002).
using System;
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// True when the company database holds more than one company (tabanaz rows); with strDitta,
		/// true when it holds a company other than strDitta.
		/// </summary>
		public virtual bool IsDbMultiDitta(string strDitta = "")
		{
			string strSQL = "SELECT COUNT(DISTINCT codditt) FROM tabanaz";
			if (!string.IsNullOrEmpty(strDitta))
			{
				strSQL += " WHERE codditt <> @p0";
				return CLN__STD.NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta).Rows[0][0]) > 0;
			}
			return CLN__STD.NTSCInt(OpenRecordset(strSQL).Rows[0][0]) > 1;
		}
	}
}
