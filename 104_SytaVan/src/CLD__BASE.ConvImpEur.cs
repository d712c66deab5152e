// ConvImpEur, that 082 (CLEPRGNPV through CLDPRGNPV) calls as a base member: an amount of the
// company's currency in a foreign currency, at the rate of the document or of CAMBI.
using System;
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// dImporto, in the company's currency, in currency nCodVal: by dCambio, or the rate of dtData
		/// (CercaCambioDiOggi) when dCambio is 0; divided when the currency is multiplied into the
		/// company's (tabvalu.tb_moltdiv "M"), else multiplied. With bArrotonda rounded to the
		/// currency's decimals (of unit prices when bPrezzo). Currency 0 is the company's own; with no
		/// rate the result is 0.
		/// </summary>
		public virtual decimal ConvImpEur(bool bPrezzo, decimal dImporto, int nCodVal, DateTime dtData, decimal dCambio, bool bArrotonda = true)
		{
			if (nCodVal == 0) return dImporto;
			if (dCambio == 0) dCambio = CercaCambioDiOggi(nCodVal, dtData.ToString());
			if (dCambio == 0) return 0;
			DataTable dtt = OpenRecordsetPar("SELECT tb_moltdiv FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, nCodVal);
			bool bMolt = dtt.Rows.Count > 0 && CLN__STD.NTSCStr(dtt.Rows[0]["tb_moltdiv"]) == "M";
			decimal dRis = bMolt ? dImporto / dCambio : dImporto * dCambio;
			if (!bArrotonda) return dRis;
			return Math.Round(dRis, bPrezzo ? TrovaNdecSuPrzUn(nCodVal) : TrovaNdec(nCodVal), MidpointRounding.AwayFromZero);
		}
	}
}
