// Part 500 (CLEMGDOCU, CLEVEBOLL): the options of a document type in one table, the
// declarations of intent (plafond) that the sales documents ask of the base data class, and
// whether a stock document was made at a point of sale (also for 037 CLDXXFLDO, 364 CLDDWQVDA).
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// All options of strLiv1/strLiv2/strLiv3 (regprop) of company strDitta and the document type
		/// strIdut, as GetSettingBusDitt reads one: the rows of the key that the folder gives
		/// (ChiaveOpzione). Columns rd_nomprop, rd_valprop, rd_idut (the document type).
		/// </summary>
		public virtual bool GetSettingBusDitt(string strDitta, string strLiv1, string strLiv2, string strLiv3, string strIdut, ref DataTable dttOut)
		{
			string[] strChiave = ChiaveOpzione(strLiv1, strLiv2, strLiv3, strDitta, strIdut);
			dttOut = OpenRecordsetPar("SELECT rp_nomprop AS rd_nomprop, rp_valprop AS rd_valprop, rp_idtdoc AS rd_idut FROM regprop WHERE rp_liv1 = @p0 AND rp_liv2 = @p1 AND rp_liv3 = @p2" +
				" AND rp_idut = @p3 AND rp_idaz = @p4 AND rp_idtdoc = @p5", CLE__APP.DBTIPO.DBPRC, strLiv1, strLiv2, strLiv3, strChiave[0], strChiave[1], strChiave[2]);
			return true;
		}

		/// <summary>
		/// Which account of a document its declaration of intent is of (company option ScenarioContoFatt):
		/// "0" the document's account, "-1" the invoicing account but on invoices and notes, any other the
		/// invoicing account (CLEVEBOLL.DeterminaContoDic reads it so).
		/// </summary>
		public virtual string GetScenarioContoFatt(string strDitta)
		{
			return GetSettingBusDitt(strDitta, "OPZIONI", ".", ".", "ScenarioContoFatt", "0", " ", "0");
		}

		/// <summary>
		/// The exempt taxable of a document under a declaration of intent of account nContoDich: the sum of
		/// the taxables of its VAT codes (dctCodiceIvaImponibile) of VAT type "3"; with art. 8c (strTestArt8c
		/// "1") of type "2" or "3" on documents of type A, B, D, N (or M of a customer). Codes of nature N6
		/// (reverse charge) are left out for an account so flagged (an_clirevc "S"). As the older in-entity
		/// CLEVEBOLL.Dichint_CalcolaImportoEsenteDoc does for the document's eight codes.
		/// </summary>
		public virtual decimal Dichint_CalcolaImportoEsenteDocumento(string strDitta, string strTipork, int nContoDich, System.Collections.Generic.Dictionary<int, decimal> dctCodiceIvaImponibile, string strTestArt8c)
		{
			DataTable dttConto = OpenRecordsetPar("SELECT an_tipo, an_clirevc FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nContoDich);
			bool bRevc = dttConto.Rows.Count > 0 && CLN__STD.NTSCStr(dttConto.Rows[0]["an_clirevc"]) == "S";
			string strTipoConto = dttConto.Rows.Count > 0 ? CLN__STD.NTSCStr(dttConto.Rows[0]["an_tipo"]) : "";
			decimal dImpo = 0;
			foreach (var kv in dctCodiceIvaImponibile)
			{
				DataTable dttIva = OpenRecordsetPar("SELECT tb_tipiva, tb_natura FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, kv.Key);
				string strTipIva = dttIva.Rows.Count > 0 ? CLN__STD.NTSCStr(dttIva.Rows[0]["tb_tipiva"]) : "";
				if (bRevc && dttIva.Rows.Count > 0 && CLN__STD.NTSCStr(dttIva.Rows[0]["tb_natura"]).Trim().ToUpper().StartsWith("N6")) continue;
				if (strTestArt8c == "1")
				{
					if (("ABDN".Contains(strTipork) || (strTipork == "M" && strTipoConto == "C")) && "23".Contains(strTipIva)) dImpo += kv.Value;
				}
				else if (strTipIva == "3") dImpo += kv.Value;
			}
			return dImpo;
		}

		/// <summary>
		/// The plafond of declaration nAnno/nNumero (type strTipo, "C" a customer's) used by the stock
		/// documents linked to it (testmagc tm_dianno/tm_dinumero, or as second declaration
		/// tm_di2anno/tm_di2numero) whose declaration account (the document's, or its invoicing account as
		/// strScenario says, see GetScenarioContoFatt) is of that type, but those of _listMagRi
		/// ("tipork;anno;serie;numdoc", the one being saved). With two declarations a document
		/// (strAnaditacDi2Dich "S") counts the amount it gives the declaration (tm_diimporto,
		/// tm_di2importo), else its exempt taxable; each signed by Dichint_CalcolaSegnoSingoloDocumento,
		/// and negative for a supplier's declaration, as CLEVEBOLL adds the document being saved.
		/// </summary>
		public virtual decimal Dichint_CalcolaImportoUsatoMG(string strDitta, string strTipo, int nAnno, int nNumero, string strAnaditacDi2Dich, string strTestArt8c,
			System.Collections.Generic.List<string> _listMagRi, string strScenario, bool bMantieniPlafondMG)
		{
			DataTable dtt = OpenRecordsetPar("SELECT testmag.*, testmagc.tm_dianno AS xx_dianno, testmagc.tm_dinumero AS xx_dinumero, testmagc.tm_diimporto AS xx_diimporto," +
				" testmagc.tm_di2anno AS xx_di2anno, testmagc.tm_di2numero AS xx_di2numero, testmagc.tm_di2importo AS xx_di2importo FROM testmag" +
				" INNER JOIN testmagc ON testmagc.codditt = testmag.codditt AND testmagc.tm_tipork = testmag.tm_tipork AND testmagc.tm_anno = testmag.tm_anno" +
				" AND testmagc.tm_serie = testmag.tm_serie AND testmagc.tm_numdoc = testmag.tm_numdoc" +
				" WHERE testmag.codditt = @p0 AND ((testmagc.tm_dianno = @p1 AND testmagc.tm_dinumero = @p2) OR (testmagc.tm_di2anno = @p1 AND testmagc.tm_di2numero = @p2))",
				CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nNumero);
			decimal dUsato = 0;
			foreach (DataRow dtr in dtt.Rows)
			{
				string strTipork = CLN__STD.NTSCStr(dtr["tm_tipork"]);
				if (_listMagRi != null && _listMagRi.Contains(strTipork + ";" + CLN__STD.NTSCInt(dtr["tm_anno"]) + ";" + CLN__STD.NTSCStr(dtr["tm_serie"]) + ";" + CLN__STD.NTSCInt(dtr["tm_numdoc"]))) continue;
				int nConto = CLN__STD.NTSCInt(dtr["tm_conto"]);
				if (CLN__STD.NTSCInt(dtr["tm_contfatt"]) != 0 && strScenario != "0" && (strScenario != "-1" || !"ACNELJ".Contains(strTipork))) nConto = CLN__STD.NTSCInt(dtr["tm_contfatt"]);
				DataTable dttConto = OpenRecordsetPar("SELECT an_tipo FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, nConto);
				if (dttConto.Rows.Count == 0 || CLN__STD.NTSCStr(dttConto.Rows[0]["an_tipo"]) != strTipo) continue;
				decimal dImporto = 0;
				if (strAnaditacDi2Dich == "S")
				{
					if (CLN__STD.NTSCInt(dtr["xx_dianno"]) == nAnno && CLN__STD.NTSCInt(dtr["xx_dinumero"]) == nNumero) dImporto += CLN__STD.NTSCDec(dtr["xx_diimporto"]);
					if (CLN__STD.NTSCInt(dtr["xx_di2anno"]) == nAnno && CLN__STD.NTSCInt(dtr["xx_di2numero"]) == nNumero) dImporto += CLN__STD.NTSCDec(dtr["xx_di2importo"]);
				}
				else
				{
					var dct = new System.Collections.Generic.Dictionary<int, decimal>();
					for (int i = 1; i <= 8; i++)
					{
						int nCodiva = CLN__STD.NTSCInt(dtr["tm_codiva_" + i]);
						if (nCodiva != 0) dct[nCodiva] = (dct.ContainsKey(nCodiva) ? dct[nCodiva] : 0) + CLN__STD.NTSCDec(dtr["tm_imponib_" + i]);
					}
					dImporto = Dichint_CalcolaImportoEsenteDocumento(strDitta, strTipork, nConto, dct, strTestArt8c);
				}
				dUsato += dImporto * Dichint_CalcolaSegnoSingoloDocumento(strDitta, strTipork, CLN__STD.NTSCInt(dtr["tm_anno"]), CLN__STD.NTSCStr(dtr["tm_serie"]),
					CLN__STD.NTSCInt(dtr["tm_numdoc"]), bMantieniPlafondMG) * (strTipo == "C" ? 1 : -1);
			}
			return dUsato;
		}

		/// <summary>The sign a document type gives the plafond: notes of credit (N, J, ( ) take it back.</summary>
		public virtual int Dichint_CalcolaSegnoSingoloDocumento(string strDitta, string strTipork, params object[] args)
		{
			return (strTipork == "N" || strTipork == "J" || strTipork == "(") ? -1 : 1;
		}

		/// <summary>Whether the stock document was made at a POS terminal of the point of sale: its head in testmag carries tm_codcpos.</summary>
		public virtual bool IsDocRetail(string strDitta, string strTipork, int nAnno, string strSerie, int lNumdoc)
		{
			DataTable dtt = OpenRecordsetPar("SELECT tm_codcpos FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
				CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc);
			return dtt.Rows.Count > 0 && CLN__STD.NTSCInt(dtt.Rows[0]["tm_codcpos"]) != 0;
		}
	}
}
