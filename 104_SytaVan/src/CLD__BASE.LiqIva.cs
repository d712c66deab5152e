// InvalidaLiqIVA, which the accounting parts (172 CLDVEPNFA, 197 CLDCGPRIN) call as a base
// member after writing a registration that changes VAT.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// A registration dated strDatreg changed VAT: the VAT settlements (tablipe) of its period
		/// and after that are not final (tb_prodef not 'D') lose their settlement date
		/// (tb_dataliq back to 01/01/1900), so that they read as not yet settled and are run again.
		/// Runs on dbConn, in its transaction.
		/// </summary>
		public virtual bool InvalidaLiqIVA(string strDitta, string strDatreg, DbConnection dbConn = null)
		{
			string strSQL = "";
			try
			{
				DateTime dtReg = CLN__STD.NTSCDate(strDatreg);
				strSQL = "UPDATE tablipe SET tb_dataliq = @p0" +
					" WHERE codditt = @p1" +
					" AND tb_prodef <> 'D' AND tb_lipemese < 13" +
					" AND (tb_lipeanno * 100) + tb_lipemese >= @p2";
				ExecuteParConn(strSQL, dbConn, CLN__STD.IntSetDate("01/01/1900"), strDitta, dtReg.Year * 100 + dtReg.Month);
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp.InfoError, "", false));
			}
		}
	}
}
