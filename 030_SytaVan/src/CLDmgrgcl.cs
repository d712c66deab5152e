/*
 * Builds, for one company and warehouse, a set of stock movements in a temporary table named by
 * the caller, then marks negative-quantity rows whose linked line nets to zero. CheckReports fills
 * the table with one INSERT ... SELECT tagged with an instance id and reads it back into the
 * caller's DataSet. It then finds the balanced links with a grouped query, flags matching rows in
 * memory, and has ScriviContoSaldo copy the flags to the database. LeggiMagazzino,
 * SvuotaTabellaDaDataset and AggiornaDataProgr are separate helpers that pick a warehouse, drop a
 * DataSet table and store the closing date and counter. Each public method rethrows failures as an
 * NTSException built by CLN__STD.GestError.
 */
using System;
using SytaVan;
using Microsoft.VisualBasic;
using System.Data;

namespace SytaVan
{
	public class CLDMGRGCL : CLD__BASE
	{
        #region CostructorSubDestructor


        public CLDMGRGCL()
        {
        }

        #endregion

        #region Function

        /// <summary>
        /// Returns false when no movements reach the temporary table and true otherwise. On return,
        /// ds holds table strTabella with the rows of instance lIITTStrcl, where kk_contosaldo is
        /// 'S' on marked rows and 'C' elsewhere. The table can hold other instances, and the instid
        /// filter on every read and update keeps them apart.
        /// </summary>
        public virtual bool CheckReports(string strDitta, ref DataSet ds, string strTabella, int nMagaz, int nProgressivo, System.DateTime dateDatini, System.DateTime dateDatfin, bool bDefinitiva, int lIITTStrcl, string strTTStrcl)
        {
            string strSelect = "";
            DataRow[] dataRows = null;
            DataTable dtTable = new DataTable();
            DataTable dtTemp = null;

            System.Exception excep = null;
            try
            {

                // The column list must match the SELECT list below one to one, so a new column has
                // to go into both at the same position.
                strSelect = "INSERT INTO " + strTTStrcl + " (codditt, instid, kk_tipork, kk_anno, kk_serie, kk_numdoc, kk_riga, kk_kmmagaz, kk_kmcausale, kk_codart, kk_unmis, kk_descr, kk_colli, kk_quant, kk_desint, kk_ump, kk_note, kk_prtipo, kk_pranno, kk_prserie, kk_prnum, kk_prriga, kk_cltipo, kk_clanno, kk_clserie, kk_clnum, kk_clriga, kk_kmaammgg, kk_tmriferim, kk_descaum, kk_destpbf, kk_codartcar, kk_desartcar, kk_qtaartcar, kk_contosaldo)";

                // The quantity is signed by km_carscar, so loads and unloads can be summed
                // directly. The movmag_1 columns come from the line the mm_pr fields point to and
                // are null when there is none, because of the left join. Every inserted row starts
                // with kk_contosaldo set to 'C'.
                strSelect += " SELECT " + CLN__STD.CStrSQL(strDitta) + ", " + lIITTStrcl.ToString() + ", movmag.mm_tipork, movmag.mm_anno, movmag.mm_serie, movmag.mm_numdoc, movmag.mm_riga, km_magaz, km_causale, movmag.mm_codart, movmag.mm_unmis, artico.ar_descr, movmag.mm_colli, (movmag.mm_quant * keymag.km_carscar), movmag.mm_descr, movmag.mm_ump, movmag.mm_note, movmag.mm_prtipo, movmag.mm_pranno, movmag.mm_prserie, movmag.mm_prnum, movmag.mm_prriga, movmag.mm_cltipo, movmag.mm_clanno, movmag.mm_clserie, movmag.mm_clnum, movmag.mm_clriga, keymag.km_aammgg, testmag.tm_riferim, tabcaum.tb_descaum, tabtpbf.tb_destpbf, movmag_1.mm_codart, movmag_1.mm_descr, movmag_1.mm_quant, 'C'";

                // The inner joins drop any movement that lacks an article, a warehouse row, a
                // document header, a tabtpbf entry or a causale. Only the link to the earlier line
                // through movmag_1 is optional.
                strSelect += " FROM ((((movmag INNER JOIN ((keymag INNER JOIN artico ON keymag.codditt = artico.codditt AND keymag.km_codart = artico.ar_codart) INNER JOIN tabmaga ON keymag.codditt = tabmaga.codditt AND keymag.km_magaz = tabmaga.tb_codmaga) ON (movmag.codditt = keymag.codditt) AND (movmag.mm_riga = keymag.km_riga) AND (movmag.mm_numdoc = keymag.km_numdoc) AND (movmag.mm_serie = keymag.km_serie) AND (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_tipork = keymag.km_tipork)) INNER JOIN testmag ON (movmag.codditt = testmag.codditt) AND (movmag.mm_numdoc = testmag.tm_numdoc) AND (movmag.mm_serie = testmag.tm_serie) AND (movmag.mm_anno = testmag.tm_anno) AND (movmag.mm_tipork = testmag.tm_tipork)) INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf) INNER JOIN tabcaum ON keymag.km_causale = tabcaum.tb_codcaum) LEFT JOIN movmag AS movmag_1 ON (movmag.codditt = movmag_1.codditt) AND (movmag.mm_prriga = movmag_1.mm_riga) AND (movmag.mm_prnum = movmag_1.mm_numdoc) AND (movmag.mm_prserie = movmag_1.mm_serie) AND (movmag.mm_pranno = movmag_1.mm_anno) AND (movmag.mm_prtipo = movmag_1.mm_tipork)";

                strSelect += " WHERE keymag.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND keymag.km_magaz = " + nMagaz.ToString();

                if (bDefinitiva)
                {
                    // In the definitive case the start date itself is left out. With dateDatini 31
                    // January and dateDatfin 28 February the range is 1 to 28 February, while the
                    // other branch also includes 31 January.
                    strSelect += " AND keymag.km_aammgg BETWEEN " + CLN__STD.CDataSQL(DateAndTime.DateAdd("d", 1, dateDatini)) + " AND " + CLN__STD.CDataSQL(dateDatfin);
                }
                else
                {
                    strSelect += " AND keymag.km_aammgg BETWEEN " + CLN__STD.CDataSQL(dateDatini) + " AND " + CLN__STD.CDataSQL(dateDatfin);
                }

                // ESCLUDO LE RIGHE DI VENDITA PERCHE' SCARICANO LE CONFEZIONI = A 0
                strSelect += " AND movmag.mm_clnum <> 0";

                strSelect += " ORDER BY movmag.mm_anno, movmag.mm_serie, testmag.tm_datdoc, movmag.mm_numdoc, movmag.mm_riga, (movmag.mm_quant * keymag.km_carscar) DESC";

                this.Execute(strSelect);

                // Only this company and instance are read back, so rows left in the same table by
                // other runs are not loaded.
                strSelect = "SELECT * FROM " + strTTStrcl + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + lIITTStrcl.ToString() + " ORDER BY kk_kmmagaz, kk_kmaammgg, kk_tipork, kk_anno, kk_serie, kk_numdoc, kk_riga";

                ds = this.OpenRecordset(strSelect, CLE__APP.DBTIPO.DBAZI, strTabella, ds);

                // SE era tutto alimentato correttamente ORA mi assicuro che le righe di reso siano alimentate correttamente...
                if (ds.Tables[strTabella].Rows.Count == 0) return false;


                // Individuo prima le righe di vendita con saldo < 0.001
                strSelect = "SELECT mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga,  Sum(movmag.mm_quant * keymag.km_carscar) as xx_saldo FROM movmag INNER JOIN keymag ON (movmag.codditt = keymag.codditt) AND (movmag.mm_riga = keymag.km_riga) AND (movmag.mm_numdoc = keymag.km_numdoc) AND (movmag.mm_serie = keymag.km_serie) AND (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_tipork = keymag.km_tipork)";

                strSelect += " WHERE keymag.codditt = " + CLN__STD.CStrSQL(strDitta) + " AND keymag.km_magaz = " + nMagaz.ToString();

                // This query has no lower date bound, unlike the insert. The balance covers every
                // movement up to dateDatfin, so a link can qualify even when some of its movements
                // lie before the loaded range.
                strSelect += " AND keymag.km_aammgg <= " + CLN__STD.CDataSQL(dateDatfin);

                // ESCLUDO LE RIGHE DI VENDITA PERCHE' SCARICANO LE CONFEZIONI = A 0
                strSelect += " AND movmag.mm_clnum <> 0";

                strSelect += " GROUP BY mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga";
                // The 0.001 tolerance absorbs rounding in decimal quantities. For example, +10 and
                // -10 sum to 0 and qualify, +10 and -9.9995 leave 0.0005 and qualify, and +10 and
                // -4 leave 6 and do not.
                strSelect += " HAVING Abs(Sum(movmag.mm_quant * keymag.km_carscar)) < 0.001";
                strSelect += " ORDER BY mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga";

                dtTable = this.OpenRecordset(strSelect);

                // When no link is balanced there is nothing to mark, so the method returns true
                // without calling ScriviContoSaldo.
                if (dtTable.Rows.Count == 0) return true;

                // Each balanced link marks at most one row of the in-memory table.
                foreach (DataRow dr in dtTable.Rows)
                {
                    // Cerco la riga di reso corrispondente settandola come da escludere definitivamente
                    dataRows = ds.Tables[strTabella].Select("kk_cltipo = "
                                                        + CLN__STD.CStrSQL(dr["mm_cltipo"]) + " AND kk_clanno = "
                                                        + dr["mm_clanno"].ToString() + " AND kk_clserie = "
                                                        + CLN__STD.CStrSQL(dr["mm_clserie"]) + " AND kk_clnum = "
                                                        + dr["mm_clnum"].ToString() + " AND kk_clriga = "
                                                        + dr["mm_clriga"].ToString() + " AND kk_quant < 0", "kk_tipork DESC, kk_anno DESC, kk_serie DESC, kk_numdoc DESC, kk_riga DESC");


                    // The descending sort puts first the row with the highest tipork, year,
                    // series, number and line key, so only that negative row of the link is
                    // marked. When all of the link's negative rows fall outside the loaded date
                    // range, nothing matches and the link is skipped.
                    if (dataRows.Length > 0 )
                    {
                        dataRows[0]["kk_contosaldo"] = "S";
                        // AcceptChanges keeps the mark from showing as a pending change on the
                        // dataset; the mark reaches the database only through
                        // ScriviContoSaldo below.
                        dataRows[0].AcceptChanges();
                    }
                }

                dtTable.Clear();

                // Scrivo sulla tabella temporanea identificando le righe di residuo che non verranno strcl
                dtTemp = ds.Tables[strTabella];
                // Passes the in-memory table whose flags were just set, so the database rows end
                // up with the same 'S' marks.
                this.ScriviContoSaldo(strDitta, strTTStrcl, dtTemp, lIITTStrcl);

                return true;
            }
            catch(Exception ex) 
			{
				excep = ex;
                object oThis = this;
                // GestError receives the SQL in progress, so the reported error shows the
                // statement that was running. oThis is a local object because the parameter is
                // passed by ref.
                throw new NTSException(CLN__STD.GestError(excep, ref oThis, strSelect , oApp.InfoError, "", false));
            }
            finally
            {
                dtTable.Clear();
            }
        }

        /// <summary>
        /// Runs one UPDATE per row marked 'S', keyed by company, instance and the five
        /// document-line fields that identify a row in the temporary table. With no marked rows
        /// nothing is executed. It has no handler of its own, so failures surface through the
        /// caller's catch.
        /// </summary>
        private void ScriviContoSaldo(string strDitta, string strTTStrcl, DataTable dttTable, int lIITTStrcl)
        {
            foreach (DataRow dr in dttTable.Select("kk_contosaldo = 'S'"))
            {
                string strUpd = "UPDATE " + strTTStrcl + " SET kk_contosaldo = 'S' WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + lIITTStrcl.ToString();
                strUpd += " AND kk_tipork = " + CLN__STD.CStrSQL(dr["kk_tipork"]) + " AND kk_anno = " + dr["kk_anno"].ToString() + " AND kk_serie = " + CLN__STD.CStrSQL(dr["kk_serie"]) + " AND kk_numdoc = " + dr["kk_numdoc"].ToString() + " AND kk_riga = " + dr["kk_riga"].ToString();
                this.Execute(strUpd);
            }
        }

        public virtual bool LeggiMagazzino(string strDitta, string strNomeTabella, ref DataSet dsOut)
        {
            string strSelect = "";
            DataSet dsTemp = null;
            System.Exception excep = null;
            try
            {
                // TOP 1 with ORDER BY returns the lowest warehouse code whose tb_flclavo is not a
                // single blank. An empty result still returns true, with a table that has no rows.
                strSelect = "SELECT TOP 1 tb_codmaga FROM " + strNomeTabella + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND tb_flclavo <> ' ' ORDER BY tb_codmaga";

                // Whatever dsOut held before is replaced by the DataSet that OpenRecordset
                // returns.
                dsOut = this.OpenRecordset(strSelect, CLE__APP.DBTIPO.DBAZI, strNomeTabella, dsTemp);
                return true;
            }
            catch(Exception ex) 
			{
				excep = ex;
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(excep, ref oThis, strSelect , oApp.InfoError, "", false));
            }
        }

        /// <summary>
        /// Returns true both when the table is removed and when the DataSet is null or lacks the
        /// table. The DataTableCollection name indexer gives null for a missing table, so that case
        /// does not throw.
        /// </summary>
        public virtual bool SvuotaTabellaDaDataset(ref DataSet dsDataset, string strTabella)
        {
            System.Exception excep = null;
            try
            {
                if (dsDataset != null)
                {
                    if (dsDataset.Tables[strTabella] != null)
                    {
                        dsDataset.Tables.Remove(strTabella);
                        // AcceptChanges commits pending row changes in every table still in the
                        // DataSet, not only in the one just removed.
                        dsDataset.AcceptChanges();
                    }
                }

                return true;
            }
            catch(Exception ex) 
			{
				excep = ex;
                object oThis = this;
                // Here the message names the table instead of passing SQL, since no statement is
                // involved.
                throw new NTSException(CLN__STD.GestError(excep, ref oThis, "Errore durante la rimozione della tabella " + strTabella + " nel dataset.", oApp.InfoError, "", false));
            }
        }

        /// <summary>
        /// Runs the same per-row update as ScriviContoSaldo on each row marked 'S', but the
        /// statement names the table ttstrcl directly.
        /// </summary>
        public virtual bool ScriviTabellaTemporanea(string strDitta, string strTabella, ref DataTable dttTable, int lIITTStrcl)
        {
            bool result = false;
            string strSelect = "";
            DataRow drRow = null;
            System.Exception excep = null;
            try
            {
                foreach (DataRow dr in dttTable.Select("kk_contosaldo = 'S'"))
                {
                            drRow = dr;
                            strSelect = "UPDATE ttstrcl SET kk_contosaldo = 'S' WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND instid = " + lIITTStrcl.ToString();
                                strSelect += " AND kk_tipork = " + CLN__STD.CStrSQL(drRow["kk_tipork"]) + " AND kk_anno = " + drRow["kk_anno"].ToString() + " AND kk_serie = " + CLN__STD.CStrSQL(drRow["kk_serie"]) + " AND kk_numdoc = " + drRow["kk_numdoc"].ToString() + " AND kk_riga = " + drRow["kk_riga"].ToString();

                           Execute(strSelect);
                }

                return result;
            }
            catch(Exception ex) 
			{
				excep = ex;
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(excep, ref oThis, strSelect , oApp.InfoError, "", false));
            }
        }

        /// <summary>
        /// Stores dateDatfin in tb_datacs and nProgressivo + lRecordCount in tb_progr for warehouse
        /// nMagaz; for example, 120 and 35 give 155. The sum is checked, so a total above
        /// int.MaxValue raises OverflowException. That happens before strSelect is assigned, so the
        /// rethrown NTSException carries an empty statement.
        /// </summary>
        public virtual bool AggiornaDataProgr(string strDitta, string strNomeTabella, int nMagaz, int nProgressivo, System.DateTime dateDatfin, int lRecordCount)
        {
            string strSelect = "";
            System.Exception excep = null;
            try
            {
                // Aggiorno data e progressivo
                strSelect = "UPDATE " + strNomeTabella + " SET tb_datacs = " + CLN__STD.CDataSQL(dateDatfin) + ", tb_progr = " + checked(nProgressivo + lRecordCount).ToString() + " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " AND tb_codmaga = " + nMagaz.ToString();
                // The update is filtered only by company and warehouse code, so it touches every
                // row of strNomeTabella for that pair.
                this.Execute(strSelect);
                return true;
			}
            catch(Exception ex) 
			{
				excep = ex;
                object oThis = this;
                throw new NTSException(CLN__STD.GestError(excep, ref oThis,  strSelect , oApp.InfoError, "", false));
            }
        }

        #endregion

    }
}
