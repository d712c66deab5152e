// ScriviPriana2DaTestmag, which the document parts (094, 128, 141, 172, 177) call as a base
// member: the provisional analytic rows (priana2 with pa2_numreg = 0) of a warehouse document.
using System;
using System.Data;
using System.Data.Common;
namespace SytaVan
{
	public partial class CLD__BASE
	{
		/// <summary>
		/// Rewrites the provisional analytic rows of the warehouse document strTipork/nAnno/
		/// strSerie/lNumdoc: its priana2 rows with pa2_numreg = 0 (a "T" document also owns those
		/// of its "U" part) and their pria2comp rows are deleted; then, unless bFatturato (the
		/// document is invoiced and the invoice's registration carries its analytic rows), each
		/// movmag line with a contra account (mm_controp) is split over the analytic accounts that
		/// anacent2 gives for that account, by anc2_perc, into new priana2 rows dated strDatreg
		/// (the document date strDatdoc when blank) with registration lNumreg. The line's own cost
		/// centre, family, job and article go before those of anacent2. Runs on dbConn, in its
		/// transaction. lIdTtkeys, strTipoCausale, strContoCauPerEs and nStanz are the caller's
		/// TTKEYS instance and the accruals it wrote: the rows written here do not depend on them.
		/// </summary>
		public virtual bool ScriviPriana2DaTestmag(string strDitta, string strTipork, int nAnno, string strSerie, int lNumdoc, string strDatdoc,
			DbConnection dbConn, int lIdTtkeys, bool bFatturato = false, string strDatreg = "", int lNumreg = 0,
			string strTipoCausale = "N", string strContoCauPerEs = "", int nStanz = 0)
		{
			string strSQL = "";
			try
			{
				string strTipi = "pa2_mmtipork = @p1" + (strTipork == "T" ? " OR pa2_mmtipork = 'U'" : "");
				string strWherePa2 = " WHERE codditt = @p0 AND pa2_numreg = 0 AND (" + strTipi + ")" +
					" AND pa2_mmanno = @p2 AND pa2_mmserie = @p3 AND pa2_mmnumdoc = @p4";

				strSQL = "DELETE FROM pria2comp WHERE codditt = @p0 AND pac_progr IN (SELECT pa2_progr FROM priana2" + strWherePa2 + ")";
				ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc);
				strSQL = "DELETE FROM priana2" + strWherePa2;
				ExecuteParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc);

				if (bFatturato) return true;

				strSQL = "SELECT movmag.*, testmag.tm_conto FROM " + strJoinTestmagMovmag +
					" WHERE testmag.codditt = @p0" +
					" AND (testmag.tm_tipork = @p1" + (strTipork == "T" ? " OR testmag.tm_tipork = 'U'" : "") + ")" +
					" AND testmag.tm_anno = @p2 AND testmag.tm_serie = @p3 AND testmag.tm_numdoc = @p4" +
					" AND movmag.mm_controp <> 0 ORDER BY movmag.mm_tipork, movmag.mm_riga";
				DataTable dttRighe = OpenRecordsetParConn(strSQL, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc);
				if (dttRighe.Rows.Count == 0) return true;

				string strData = CLN__STD.NTSCStr(strDatreg) != "" ? strDatreg : strDatdoc;
				int nDec = TrovaNdec(0);
				int lProgr = CLN__STD.NTSCInt(OpenRecordsetParConn("SELECT MAX(pa2_progr) FROM priana2 WHERE codditt = @p0", dbConn, strDitta).Rows[0][0]);
				int nRiga = 0;

				foreach (DataRow dtrMm in dttRighe.Rows)
				{
					int lContoCg = CLN__STD.NTSCInt(dtrMm["mm_controp"]);
					strSQL = "SELECT * FROM anacent2 WHERE codditt = @p0 AND anc2_conto = @p1";
					DataTable dttAnc2 = OpenRecordsetParConn(strSQL, dbConn, strDitta, lContoCg);
					foreach (DataRow dtrAnc2 in dttAnc2.Rows)
					{
						decimal dPerc = CLN__STD.NTSCDec(dtrAnc2["anc2_perc"]);
						lProgr++;
						nRiga++;
						strSQL = "INSERT INTO priana2 (codditt, pa2_progr, pa2_riga, pa2_datreg, pa2_numreg, pa2_conto, pa2_contocg, pa2_codcena, pa2_codcfam," +
							" pa2_coddivi, pa2_codstab, pa2_commeca, pa2_subcommeca, pa2_codart, pa2_fase, pa2_codcli, pa2_darave, pa2_importoda, pa2_impvalda," +
							" pa2_quantda, pa2_datini, pa2_datfin, pa2_datdoc, pa2_mmtipork, pa2_mmanno, pa2_mmserie, pa2_mmnumdoc, pa2_opnome, pa2_ultagg) VALUES (" +
							"@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, 'D', @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25, @p26, @p27)";
						ExecuteParConn(strSQL, dbConn, CLN__STD.NTSCStr(strDitta), lProgr, nRiga, CLN__STD.NTSCDate(strData).Date, lNumreg,
							CLN__STD.NTSCInt(dtrAnc2["anc2_contoca"]), lContoCg,
							Pa2Primo(dtrMm, "mm_codcena", dtrAnc2, "anc2_codcena"), Pa2Primo(dtrMm, "mm_codcfam", dtrAnc2, "anc2_codcfam"),
							CLN__STD.NTSCInt(dtrAnc2["anc2_coddivi"]), CLN__STD.NTSCInt(dtrAnc2["anc2_codstab"]),
							CLN__STD.NTSCInt(dtrMm["mm_commeca"]), CLN__STD.NTSCInt(Pa2Colonna(dtrMm, "mm_subcommeca")),
							CLN__STD.NTSCStr(dtrMm["mm_codart"]), CLN__STD.NTSCInt(dtrMm["mm_fase"]), CLN__STD.NTSCInt(dtrMm["tm_conto"]),
							CLN__STD.NTSCDec(CLN__STD.ArrDbl((double)(CLN__STD.NTSCDec(dtrMm["mm_valore"]) * dPerc / 100), nDec)),
							CLN__STD.NTSCDec(CLN__STD.ArrDbl((double)(CLN__STD.NTSCDec(Pa2Colonna(dtrMm, "mm_valorev")) * dPerc / 100), nDec)),
							CLN__STD.NTSCDec(CLN__STD.ArrDbl((double)(CLN__STD.NTSCDec(dtrMm["mm_quant"]) * dPerc / 100), this.oApp_P.NDecQta)),
							Pa2DataONull(Pa2Colonna(dtrMm, "mm_datini")), Pa2DataONull(Pa2Colonna(dtrMm, "mm_datfin")), CLN__STD.NTSCDate(strDatdoc).Date,
							CLN__STD.NTSCStr(dtrMm["mm_tipork"]), nAnno, CLN__STD.NTSCStr(strSerie), lNumdoc,
							CLN__STD.NTSCStr(this.oApp_P.User.Nome), DateTime.Now);
					}
				}
				return true;
			}
			catch (Exception ex)
			{
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, strSQL, this.oApp_P.InfoError, "", false));
			}
		}

		private static object Pa2Colonna(DataRow dtr, string strColonna)
		{
			return dtr.Table.Columns.Contains(strColonna) ? dtr[strColonna] : null;
		}

		/// <summary>The line's code when it has one, else the split's.</summary>
		private static object Pa2Primo(DataRow dtrMm, string strColMm, DataRow dtrAnc2, string strColAnc2)
		{
			object o = Pa2Colonna(dtrMm, strColMm);
			bool bStringa = dtrAnc2.Table.Columns[strColAnc2].DataType == typeof(string);
			if (bStringa)
				return CLN__STD.NTSCStr(CLN__STD.NTSCStr(o).Trim() != "" ? o : dtrAnc2[strColAnc2]);
			return CLN__STD.NTSCInt(o) != 0 ? CLN__STD.NTSCInt(o) : CLN__STD.NTSCInt(dtrAnc2[strColAnc2]);
		}

		private static object Pa2DataONull(object o)
		{
			return o == null || o is DBNull ? (object)DBNull.Value : CLN__STD.NTSCDate(o).Date;
		}
	}
}
