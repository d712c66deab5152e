// The exchange-rate members that 238 (CLECGDIST, through CLDCGDIST) calls as base members:
// the rates are the rows of CAMBI (currency, validity date, rate).
using System;
using System.Data;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>The rate of currency nCodVal valid on strData: the latest CAMBI row dated on or before it, else 0.</summary>
		public virtual decimal CercaCambioDiOggi(int nCodVal, string strData)
		{
			DataTable dtt = OpenRecordsetPar("SELECT wx_cambio FROM cambi WHERE wx_codvalu = @p0 AND wx_dtvalid <= @p1 ORDER BY wx_dtvalid DESC",
				CLE__APP.DBTIPO.DBAZI, nCodVal, CLN__STD.NTSCDate(strData).Date);
			return dtt.Rows.Count > 0 ? CLN__STD.NTSCDec(dtt.Rows[0]["wx_cambio"]) : 0;
		}

		/// <summary>Records dCambio as the rate of nCodVal on strData; an existing rate of that day is replaced only when bSovrascrivi.</summary>
		public virtual void AggiornaCambio(int nCodVal, string strData, decimal dCambio, bool bSovrascrivi)
		{
			DateTime dtData = CLN__STD.NTSCDate(strData).Date;
			if (OpenRecordsetPar("SELECT wx_cambio FROM cambi WHERE wx_codvalu = @p0 AND wx_dtvalid = @p1", CLE__APP.DBTIPO.DBAZI, nCodVal, dtData).Rows.Count > 0)
			{
				if (bSovrascrivi) ExecutePar("UPDATE cambi SET wx_cambio = @p0 WHERE wx_codvalu = @p1 AND wx_dtvalid = @p2", CLE__APP.DBTIPO.DBAZI, dCambio, nCodVal, dtData);
			}
			else
				ExecutePar("INSERT INTO cambi (wx_codvalu, wx_dtvalid, wx_cambio) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, nCodVal, dtData, dCambio);
		}

		/// <summary>
		/// dImpval, in currency nCodVal, in the company's currency: by dCambio, or the rate of dtData when
		/// dCambio is 0; multiplied when the currency says so (tabvalu.tb_moltdiv "M"), else divided, and
		/// rounded to the decimals of amounts (of unit prices when bPrezzo). Currency 0 is the company's
		/// own. With no rate the result is 0 and bCancel is set.
		/// </summary>
		public virtual decimal ConvImpValuta(string strDitta, bool bPrezzo, decimal dImpval, int nCodVal, DateTime dtData, decimal dCambio, ref bool bCancel)
		{
			bCancel = false;
			if (nCodVal == 0) return dImpval;
			if (dCambio == 0) dCambio = CercaCambioDiOggi(nCodVal, dtData.ToString());
			if (dCambio == 0)
			{
				bCancel = true;
				return 0;
			}
			DataTable dtt = OpenRecordsetPar("SELECT tb_moltdiv FROM tabvalu WHERE tb_codvalu = @p0", CLE__APP.DBTIPO.DBAZI, nCodVal);
			bool bMolt = dtt.Rows.Count > 0 && CLN__STD.NTSCStr(dtt.Rows[0]["tb_moltdiv"]) == "M";
			decimal dRis = bMolt ? dImpval * dCambio : dImpval / dCambio;
			return Math.Round(dRis, bPrezzo ? TrovaNdecSuPrzUn(0) : TrovaNdec(0), MidpointRounding.AwayFromZero);
		}
	}
}
