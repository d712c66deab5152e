/*
 * Base for database access objects: it holds reusable SQL join and select fragments, records the
 * highest database version any caller requires, chooses an ADO.NET provider factory from the
 * configured provider type of either the company database or the procedure database, and manages
 * one DbTransaction together with an in-transaction flag. ApriTrans must run before ChiudiTrans or
 * AnnullaTrans, because both use the transaction object it stores. Each transaction method turns a
 * failure into an NTSException built by CLN__STD.GestError instead of returning false. Because the
 * class derives from MarshalByRefObject, callers in another application domain reach an instance
 * by reference.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Data.Common;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
namespace SytaVan
{
	public partial class CLD__BASE : MarshalByRefObject
	{
		public Object oLbBase = null;
		public INT__SCRIPT oScriptE = null;
		private CLE__APP oApp_P;
		private StreamWriter fQuery;
		/// <summary>
		/// The leading and trailing spaces let this fragment be joined straight into a FROM clause;
		/// it matches order header rows to their detail rows on the five shared key columns.
		/// </summary>
		public String strJoinTestordMovord = " testord INNER JOIN movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord ";
		/// <summary>
		/// Same pattern as the order join, pairing warehouse document headers with their movement
		/// rows on company, type, year, series and document number.
		/// </summary>
		public String strJoinTestmagMovmag = " testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc ";
		/// <summary>
		/// Because every lookup is a LEFT JOIN, each priana2 row is kept even when a lookup row is
		/// missing, and that description column comes back null. xx_idwbs uses the task description
		/// and falls back to the WBS description when the task description is null or empty.
		/// </summary>
		public String strSelectPriana2 = "SELECT priana2.*, ac_descr1 as xx_conto, tb_descena as xx_codcena, tb_descfam as xx_codcfam,  tb_desdivi as xx_coddivi, tb_desstab as xx_codstab, tb_desvalu as xx_codvalu,  anagras.an_descr1 as xx_contocg, tb_descaca as xx_codcaca, ar_descr as xx_codart, af_descr as xx_fase,  anagrac.an_descr1 as xx_codcli, co_descr1 as xx_commeca, ac_accperi as xx_accperi,  ac_richcena as xx_richcena, ac_richcomm as xx_richcomm, ac_richcfam as xx_richcfam,  ac_richdivi as xx_richdivi, ac_richstab as xx_richstab, ac_richarti as xx_richarti, ac_richcli as xx_richcli,  CASE WHEN isnull(tsk_descr, '') = '' THEN cwb_descr ELSE tsk_descr END as xx_idwbs,  0.0 as xx_pmqtares, 0.0 as xx_pmqtarim, 0.0 as xx_pmvalres, 0.0 as xx_pmvalrim,  0.0 as xx_pmqtadisda, 0.0 as xx_pmvaldisda, 0.0 as xx_pmtemprim, '1' as xx_gestcost, 'N' as xx_prevgrup   FROM priana2 LEFT JOIN anagca ON priana2.codditt = anagca.codditt AND priana2.pa2_conto = anagca.ac_conto  LEFT JOIN tabcaca ON priana2.pa2_codcaca = tabcaca.tb_codcaca  LEFT JOIN commess ON priana2.codditt = commess.codditt AND priana2.pa2_commeca = commess.co_comme  LEFT JOIN tabcena ON priana2.codditt = tabcena.codditt AND priana2.pa2_codcena = tabcena.tb_codcena  LEFT JOIN tabcfam ON priana2.codditt = tabcfam.codditt AND priana2.pa2_codcfam = tabcfam.tb_codcfam  LEFT JOIN tabdivi ON priana2.codditt = tabdivi.codditt AND priana2.pa2_coddivi = tabdivi.tb_coddivi  LEFT JOIN tabstab ON priana2.codditt = tabstab.codditt AND priana2.pa2_codstab = tabstab.tb_codstab  LEFT JOIN tabvalu ON priana2.pa2_codvalu = tabvalu.tb_codvalu  LEFT JOIN anagra as anagras ON priana2.codditt = anagras.codditt AND priana2.pa2_contocg = anagras.an_conto  LEFT JOIN anagra as anagrac ON priana2.codditt = anagrac.codditt AND priana2.pa2_codcli = anagrac.an_conto  LEFT JOIN artico ON priana2.codditt = artico.codditt AND priana2.pa2_codart = artico.ar_codart  LEFT JOIN artfasi ON priana2.codditt = artfasi.codditt AND priana2.pa2_codart = artfasi.af_codart AND priana2.pa2_fase = artfasi.af_fase  LEFT JOIN comwbs ON priana2.codditt = comwbs.codditt AND priana2.pa2_commeca = comwbs.cwb_commeca AND priana2.pa2_subcommeca = comwbs.cwb_subcommeca AND priana2.pa2_idwbs = comwbs.cwb_idwbs  LEFT JOIN tasks ON priana2.codditt = tasks.codditt AND priana2.pa2_commeca = tasks.tsk_commeca and priana2.pa2_idwbs = tasks.tsk_taskid ";
		private Boolean bInTrans = false;
		public DbTransaction traDb = null;
		public Boolean SET_TRANSACTION_ISOLATION_LEVEL_READ_UNCOMMITTED = false;
		public Boolean CustomClass = false;
		/// <summary>
		/// The stored version starts at 0.0 and only goes up through SetDbVersionNeeded.
		/// </summary>
		private int lDbVersionNeededMajor = 0;
		private int lDbVersionNeededMinor = 0;
		/// <summary>
		/// Keeps the highest version requested so far. With 3.5 stored, a call with (3,2) or (2,9)
		/// is ignored, (3,5) writes the same values again, and (3,7) or (4,0) replaces the stored
		/// version.
		/// </summary>
		public void SetDbVersionNeeded(int lMajor, int lMinor)
		{
			// A strictly higher stored minor within the same major, or a higher stored major,
			// means the request is already covered.
			if (this.lDbVersionNeededMajor == lMajor && this.lDbVersionNeededMinor > lMinor || this.lDbVersionNeededMajor > lMajor)
			{
				return;
			}
			this.lDbVersionNeededMajor = lMajor;
			this.lDbVersionNeededMinor = lMinor;
		}
		public int DbVersionNeededMajor
		{
			get
			{
				return this.lDbVersionNeededMajor;
			}
		}
		public int DbVersionNeededMinor
		{
			get
			{
				return this.lDbVersionNeededMinor;
			}
		}
		/// <summary>
		/// "SQLServer" maps to the System.Data.SqlClient invariant name; any other Tipo is passed
		/// straight to DbProviderFactories as the invariant name, so it must match a registered
		/// provider or GetFactory throws. An enum value other than DBAZI or DBPRC returns null.
		/// </summary>
		public virtual DbProviderFactory GetFactory(CLE__APP.DBTIPO tipoDb)
		{
			switch (tipoDb)
			{
				case CLE__APP.DBTIPO.DBAZI:
				{
					if (String.Equals(((CLA__DBAS) this.oApp_P.Db).Tipo, "SQLServer", StringComparison.Ordinal))
					{
						return DbProviderFactories.GetFactory("System.Data.SqlClient");
					}
					else
					{
						return DbProviderFactories.GetFactory(((CLA__DBAS) this.oApp_P.Db).Tipo);
					}
				}
				case CLE__APP.DBTIPO.DBPRC:
				{
					if (String.Equals(((CLA__DBAS) this.oApp_P.DbAp).Tipo, "SQLServer", StringComparison.Ordinal))
					{
						return DbProviderFactories.GetFactory("System.Data.SqlClient");
					}
					else
					{
						return DbProviderFactories.GetFactory(((CLA__DBAS) this.oApp_P.DbAp).Tipo);
					}
				}
				default:
				{
					return null;
				}
			}
		}
		public Boolean IsInTrans
		{
			get
			{
				return this.bInTrans;
			}
		}
		/// <summary>
		/// Stores the new transaction in traDb so that ChiudiTrans or AnnullaTrans can end it
		/// later. If BeginTransaction throws, traDb and bInTrans keep their earlier values.
		/// </summary>
		public virtual Boolean ApriTrans(DbConnection dbConn)
		{
			Boolean localApriTrans = default(Boolean);
			try
			{
				this.traDb = dbConn.BeginTransaction();
				this.bInTrans = true;
				localApriTrans = true;
				return localApriTrans;
			}
			catch (Exception ex)
			{
				// Records the exception in the Visual Basic runtime error state before it is
				// wrapped and rethrown.
				ProjectData.SetProjectError(ex);
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", this.oApp_P.InfoError, "", false));
			}
		}
		/// <summary>
		/// Needs a transaction opened by ApriTrans. If traDb is null, the resulting exception is
		/// caught and wrapped like any other failure, and a failed Commit leaves bInTrans set to
		/// true.
		/// </summary>
		public virtual Boolean ChiudiTrans()
		{
			Boolean localChiudiTrans = default(Boolean);
			try
			{
				this.traDb.Commit();
				this.bInTrans = false;
				localChiudiTrans = true;
				return localChiudiTrans;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", this.oApp_P.InfoError, "", false));
			}
		}
		/// <summary>
		/// Rolls back the stored transaction. As with commit, the flag is cleared only after
		/// Rollback succeeds.
		/// </summary>
		public virtual Boolean AnnullaTrans()
		{
			Boolean localAnnullaTrans = default(Boolean);
			try
			{
				this.traDb.Rollback();
				this.bInTrans = false;
				localAnnullaTrans = true;
				return localAnnullaTrans;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				object oThis = this;
				throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", this.oApp_P.InfoError, "", false));
			}
		}
		public CLE__APP oApp
		{
			get
			{
				return this.oApp_P;
			}
		}
	}
}
